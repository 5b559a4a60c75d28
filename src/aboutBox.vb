' Fills the About dialog when it loads, mostly from the application's assembly information, and
' closes it when OK is clicked. The window title uses the assembly title when one is set,
' otherwise the assembly name. The version label instead reads a value kept in modMain. The
' description box is first given the assembly description, then replaced with fixed text built in
' the load handler.
Option Compare Text

Public NotInheritable Class aboutBox

    Private Sub AboutBox1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            ' GetFileNameWithoutExtension drops any trailing extension, so a name like
            ' "Tracker.exe" becomes "Tracker".
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.lblSpecialThanks.Text = "Special Thank You to Sam, N0CALL for all of your hard work testing and troubleshooting."
        Me.Text = String.Format("About {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = modMain.appVersion
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.TextBoxDescription.Text = My.Application.Info.Description
        Dim src As String

        ' The text is built by concatenation, and each vbCrLf pair leaves a blank line between
        ' paragraphs.
        src = "Award Tracker is compatible with several logging programs.  When using Award Tracker with Ham Radio Deluxe you must be using either the default MDB type database or MySQL.  Other database types may work however they have not been tested.  You may use Award Tracker free of charge. You may not sell or otherwise profit financially from it.  If you have an award or other feature you would like to see added to the list feel free to submit your suggestion to feedback@hamlog.example." & vbCrLf & vbCrLf
        src = src & "This program is continuously under development and should not be considered by any means to be complete or free of bugs.  If you encounter any problems feel free to report them via email to feedback@hamlog.example and include a description of the problem and if possible the steps required to reproduce the issue.  Please do not submit a report like ""... The button isn't working ..."" as these types of reports don't provide any detail." & vbCrLf & vbCrLf
        src = src & "73," & vbCrLf
        src = src & "TELRENO" & vbCrLf
        ' Because this runs after the assembly description was assigned, only the built text is
        ' shown.
        Me.TextBoxDescription.Text = src
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
