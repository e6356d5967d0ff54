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

    ''' <summary>
    ''' Runs aUser on the next modal window of type T that opens, as a user acting on it.
    ''' </summary>
    Public Sub OnNextDialog(Of T As Form)(ByVal aUser As Action(Of T))
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms
                                         If TypeOf frm Is T AndAlso frm.Modal Then
                                             tmrWait.Stop()
                                             aUser(DirectCast(frm, T))
                                             Exit For
                                         End If
                                     Next
                                 End Sub
        tmrWait.Start()
    End Sub

    ''' <summary>
    ''' Points the program at a new applications database in a temporary folder (an Access style
    ''' path with backslashes), made from the shipped script when it is first opened.
    ''' </summary>
    Public Sub UseTemporaryApplicationsDatabase()
        Dim sFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(sFolder)
        IO.File.Copy(IO.Path.Combine(Application.StartupPath, "Data", "Applications.sql"), IO.Path.Combine(sFolder, "Applications.sql"))
        sApplicationsConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFolder.Replace("/", "\") & "\Applications.db"
    End Sub

    ''' <summary>
    ''' Starts the program's state with a water application in a 4" ANSI pipe (4.026 in bore):
    ''' 100 gal/min at 120 psi-A, 70 F, 62.3 lb/ft^3 and 1 cP at every condition.
    ''' </summary>
    Public Sub UseWaterApplication()
        InitializeGlobals()
        cApplication.cPipeData.ApplicationPipeOD = "4"""
        cApplication.cPipeData.PipeInsideDiameter = 4.026
        For Each cCondition As clsProcessCondition In cApplication.ProcessConditions()
            cCondition.FlowRateValue = 100
            cCondition.PressureValue = 120
            cCondition.TemperatureValue = 70
            cCondition.DensityValue = 62.3
            cCondition.ViscosityValue = 1
        Next
    End Sub

    ''' <summary>
    ''' Raises a control's event as a user's action does, through its protected On... method.
    ''' </summary>
    Public Sub Raise(ByVal oControl As Object, ByVal sMethod As String, ByVal e As EventArgs)
        oControl.GetType().GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oControl, New Object() {e})
    End Sub

    Private Function FindButton(ByVal parent As Control, ByVal sText As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sText Then Return DirectCast(c, Button)
            Dim b As Button = FindButton(c, sText)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function
End Module
