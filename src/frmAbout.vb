''' <summary>
''' The About box: the program's name and version, read from its assembly.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label is 60 pixels high, enough for the three lines that vbCrLf splits below.
    ''' </summary>
    Friend WithEvents lblProgram As New Label With {.Location = New Point(12, 12), .Size = New Size(260, 60)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(197, 80), .DialogResult = DialogResult.OK}

    Public Sub New()
        ' The name and version are read from the assembly that holds frmAbout, so they follow its
        ' build metadata.
        Dim asmName As Reflection.AssemblyName = GetType(frmAbout).Assembly.GetName()

        SetupDialog(Me, "About " & asmName.Name, New Size(284, 116), {lblProgram, btnOK}, btnOK, btnOK)
        lblProgram.Text = asmName.Name & vbCrLf & "Version " & asmName.Version.ToString & vbCrLf & "Sizing of " & ProductLineStr & " vortex flow meters"
    End Sub
End Class
