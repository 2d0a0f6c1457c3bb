' Handles menu, combo box and closing events for the sizing form. The three data-file menu items
' pass a format to CreateDataFile, the assembly-position combo passes its text to
' SelectAssyPossition, and the help item opens a PDF from the startup folder. Wheel events on the
' materials combo go to the form's OnMouseWheel override, which marks them handled. Closing resets
' a flag held on objDraleLor.
Imports System.IO
Imports System.Xml.XPath

Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

#Region " Variable Declarations "

#End Region


#Region " Form Constructor "

#End Region

#Region " Form Events "

#Region " Tool Strip Menu Items "
#Region " Tools Menu "

    Private Sub mnuToolsCreateDataSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsCreateDataSheet.Click

    End Sub


    Private Sub mnuToolsDataExcellFile_Click(sender As Object, e As EventArgs) Handles mnuToolsDataExcellFile.Click
        Call CreateDataFile(DataFileType.Excel)
    End Sub

    Private Sub mnuToolsDataTextFile_Click(sender As Object, e As EventArgs) Handles mnuToolsDataTextFile.Click
        Call CreateDataFile(DataFileType.Text)
    End Sub

    Private Sub mnuToolsDataCSV_Click(sender As Object, e As EventArgs) Handles mnuToolsDataCSV.Click
        Call CreateDataFile(DataFileType.CSV)
    End Sub

    Private Sub cboMaterials_MouseWheel(sender As Object, e As MouseEventArgs) Handles cboMaterials.MouseWheel
        ' Routing the combo's wheel event here lets the override mark it handled, which suppresses
        ' the combo's default wheel action.
        Me.OnMouseWheel(e)
    End Sub

    Private Sub cboMaterials_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterials.SelectedIndexChanged

    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        ' CType throws if e is not a HandledMouseEventArgs. MyBase.OnMouseWheel is not called, so
        ' the form's own MouseWheel event is not raised.
        Dim MouseEventHand = CType(e, HandledMouseEventArgs)
        MouseEventHand.Handled = True
    End Sub

    Private Sub cboAssyPositions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAssyPositions.SelectedIndexChanged
        SelectAssyPossition(cboAssyPositions.Text)
    End Sub
#End Region


#End Region

#Region " Help Menu "
    Private Sub mnuHelpPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpPDF.Click
        Dim strHelpPath As String = Application.StartupPath & "\Documents\SpurSizing.pdf"
        ' Process.Start opens the file through its shell association. Any exception it raises
        ' shows the same Acrobat message.
        If File.Exists(strHelpPath) = True Then
            Try
                System.Diagnostics.Process.Start(strHelpPath)
            Catch ex As Exception
                MessageBox.Show("The SpurSizing.pdf requires Adobe Acrobat.", "NorlaTo", MessageBoxButtons.OK)
            End Try
        Else
            MessageBox.Show("The " & Application.StartupPath & "\Documents\SpurSizing.pdf could not be located.", "NorlaTo", MessageBoxButtons.OK)
        End If
    End Sub

#End Region



#End Region

#Region " Form Sizing Events "


    Private Sub frmSizing_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        objDraleLor.blnSizingIsHandleCreated = False
    End Sub


#End Region

End Class
