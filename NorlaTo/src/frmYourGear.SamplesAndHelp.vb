' Menu handlers on the main form that open files shipped beside the executable and start an e-mail
' for sharing a user interface file. Each bundled file is located under the application's startup
' folder and checked for existence before it is handed to the shell. Failures are shown to the
' user in message boxes rather than thrown.
#Region "Namespaces"

Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Drawing2D

Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlTypes
Imports System.Resources
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection


#End Region

Partial Public Class frmYourGear
    Inherits System.Windows.Forms.Form

#Region "Enumerations"
    Enum myType
        Component
        Assembly
    End Enum
#End Region

    Enum PositionLBL
        Left
        Above
        Right
    End Enum

#Region "Sample Testing"

    Private Sub mnuSamplesSchematic_Click(sender As Object, e As System.EventArgs) Handles mnuSamplesSchematic.Click

        ' The path is relative to the startup folder, so the sample must be deployed under
        ' Documents\YGI; if it is absent, the click does nothing.
        Dim strFilePath As String = System.Windows.Forms.Application.StartupPath & "\Documents\YGI\SchematicSample01.ygi"
        If File.Exists(strFilePath) Then
            OpenYGI(strFilePath)
        End If

    End Sub

    Private Sub mnuSamplesTurk_Click(sender As Object, e As System.EventArgs) Handles mnuSamplesTurk.Click

    End Sub

    Private Sub mnuSamplesDeutsch_Click(sender As Object, e As System.EventArgs) Handles mnuSamplesDeutsch.Click

    End Sub

#End Region

#Region "Share User Modules (Temporaray)"
    Private Sub mnuHelpCollaborateSubmit_Click(sender As Object, e As System.EventArgs) Handles mnuHelpCollaborateSubmit.Click

        Dim result As DialogResult = MessageBox.Show("Please attached the YourGear Interface you would like to share with other users.", "NorlaTo", MessageBoxButtons.OKCancel)
        ' With OKCancel the dialog returns only OK or Cancel, and closing it returns Cancel, so
        ' only OK composes the mail.
        If result = DialogResult.OK Then

            ' "%0A" is a URL-encoded line feed, which the mail client turns into a line break in
            ' the message body.
            Dim newrow As String = "%0A"
            ' The body starts with "&" because it is appended after the SUBJECT parameter of the
            ' mailto URI.
            Dim body As String = "&BODY="
            body &= "Please consider sharing this attached YourGear Interface with other users. " & newrow

            Try
                Dim myHyperlink As String = "mailto:support@vendor.example?SUBJECT=DraleLor YourGear Interface Collaboration" & body
                ' The shell opens the mailto URI with the default mail handler, and a failed
                ' launch surfaces as an ExternalException.
                Process.Start(myHyperlink)
            Catch excep As System.Runtime.InteropServices.ExternalException
                MessageBox.Show(excep.Message, "NorlaTo", MessageBoxButtons.OK)
            End Try

        ElseIf result = DialogResult.Cancel Then
            Exit Sub
        End If

    End Sub

#End Region

#Region "Toolshed Menu Help Menu"

    Private Sub mnuHelpOpenPDF_Click(sender As Object, e As System.EventArgs) Handles mnuHelpOpenPDF.Click

        Dim pdfStringPath As String = System.Windows.Forms.Application.StartupPath & "\Documents\DraleLorHelp\YourGearInterface-2014.pdf"

        ' A missing file gets its own message showing the expected path, while any failure to open
        ' an existing file falls to the bare Catch.
        If File.Exists(pdfStringPath) Then
            Try
                Process.Start(pdfStringPath)
            Catch
                MessageBox.Show("The YourGearInterface-2014.pdf requires Adobe Acrobat.", "NorlaTo", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & System.Windows.Forms.Application.StartupPath & "\Documents\DraleLorHelp\YourGearInterface-2014.pdf could not be located.", "NorlaTo", MessageBoxButtons.OK)
        End If

    End Sub

#End Region

End Class
