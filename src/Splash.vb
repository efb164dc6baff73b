Imports System.Reflection
Imports System.Text.RegularExpressions
Public Class Splash

    Private Sub Splash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Pulls the version out of the assembly info
        LblVersion.Text = "Version " & My.Application.Info.Version.Major.ToString() & "." & My.Application.Info.Version.Minor.ToString() & "." & My.Application.Info.Version.Build.ToString()

        ' Look at the code below to understand what is going on to pull out the year.
        Dim FullCopytext As String = ""
        Dim theAttributes() As Object = Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)
        If theAttributes.Length > 0 Then
            FullCopytext = DirectCast(theAttributes(0), AssemblyCopyrightAttribute).Copyright
        End If
        Dim JustYeartext As String = ""
        Dim match As Match = Regex.Match(FullCopytext, "\b\d{4}\b")
        If match.Success Then
            JustYeartext = match.Value
        End If

        LblCpyright.Text = "Copyright " & JustYeartext
    End Sub
End Class
