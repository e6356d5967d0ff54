''' <summary>
''' Helpers for driving the program's windows from tests.
''' </summary>
Module TestHelpers
    ''' <summary>
    ''' Answers the next message box (or other modal window) that opens, as a user would, by
    ''' clicking its button with the text sButton; the window's title is kept in the returned list.
    ''' </summary>
    Public Function AnswerNextDialog(ByVal sButton As String) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal Then
                                           Dim b As Button = FindButton(f, sButton)
                                           If b IsNot Nothing Then
                                               timer.Stop()
                                               seen.Add(f.Text)
                                               b.PerformClick()
                                               Exit For
                                           End If
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return seen
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal sText As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sText Then Return DirectCast(c, Button)
            Dim b As Button = FindButton(c, sText)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function
End Module
