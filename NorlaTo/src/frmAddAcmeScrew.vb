''' <summary>
''' Dialog that lets the user edit a new ACME screw thread set in a property grid and add it to the
''' active assembly. Loading places the dialog near the main form, proposes a numbered name and
''' prepares an unmated position at Z zero; accepting rejects duplicate names, applies any default
''' annotation, adds both objects and refreshes the view and part tree.
''' </summary>
Public Class frmAddAcmeScrew
    Inherits NorlaTo.frmAddBase
    Protected m_strNewName As String
    Dim objNew As New ACMEScrewThreadSet("tempname")
    Dim myAP As New AssyPosition("Location")

    Private Sub frmAddAcmeScrew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myPoint As New System.Drawing.Point
        myPoint.X = 150 + objDraleLor.Location.X
        myPoint.Y = 50 + objDraleLor.Location.Y
        Me.Location = myPoint

        Dim intCount As Integer = 1
        Dim objComponent = objActiveComponent
        ' The suffix is the current position count plus one, padded to two digits, so four
        ' positions give "AcmeScrew05".
        objNew.strName = "AcmeScrew" + Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")
        grdAddComponent.SelectedObject = objNew
        myAP.intMateType = MateType.None
        myAP.dblZ = 0
    End Sub

    Private Sub btnAddNewAcmeScrew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        If (Me.CheckForDuplicateName(objNew.strName)) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & "Please change the name for the new component.")
            Exit Sub
        End If
        Dim annot As AnnotationACME = objDraleLor.GetDefaultAnnotation(objNew.Annotation)
        ' When no default annotation comes back, the object keeps its own.
        If Not annot Is Nothing Then
            objNew.Annotation = annot
        End If
        ' Built here, after any edits in the grid, so the position name follows the final
        ' component name.
        myAP.strName = "ap" & objNew.strName
        My.Forms.frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)
        objDraleLor.subZoomToFit()
        frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
        My.Forms.frmDraleLor.PartTree.ExpandAll()
        Me.Close()
    End Sub

    Private Sub frmAddAcmeScrew_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Fixed offsets from the form size keep the grid filling the form and both buttons at the
        ' bottom right.
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub
End Class
