''' <summary>
''' Dialog for defining a new belt pulley and adding it to the assembly with its own assembly
''' position. On load it gives the pulley a numbered default name and shows it in the grid for
''' editing. If the active component is also a belt pulley, it copies that pulley's belt settings
''' and sets up a belt-or-chain mate to the active position. On accept it rejects a duplicate name,
''' applies any default annotation, and passes the position and pulley to the main form. It then
''' refreshes the view and the part tree.
''' </summary>
Public Class frmAddPulley
    Inherits frmAddBase
    Protected m_strNewName As String
    Private objNew As New BeltPulley("tempname")
    Private myAP As New AssyPosition("Location")

    Private Sub frmAddBeltPulley_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' initialize position for form
        Dim ptForm As Point
        ' The dialog opens 150 px right of and 50 px below the main window's corner.
        ptForm.X = 150 + objDraleLor.Location.X
        ptForm.Y = 50 + objDraleLor.Location.Y
        Me.Location = ptForm
        Dim intCount As Integer = 1
        ' Declared As Object, so the reads of the active component's properties below are bound
        ' late, at run time.
        Dim ssType As Object = objActiveComponent

        ' The "00" format pads to at least two digits: with 4 existing positions the default is
        ' BeltPulley05, and past 99 it grows to three digits.
        objNew.strName = "BeltPulley" & Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")
        grdAddComponent.SelectedObject = objNew

        If TypeOf (ssType) Is BeltPulley Then

            If objNew.Units <> ssType.Units Then
                objNew.Units = ssType.Units
            End If
            objNew.Belt_Section = ssType.Belt_Section
            objNew.Number_Of_Grooves = ssType.Number_Of_Grooves
            objNew.Deep_Groove = ssType.Deep_Groove
            objNew.dblPitchDiameter = ssType.dblPitchDiameter

            ' The belt center distance starts at 1.5 times the copied pitch diameter; for example,
            ' 4.0 gives 6.0.
            myAP.dblCenterDistanceVeeBelt = objNew.dblPitchDiameter * 1.5
            myAP.intMateType = MateType.Belt_or_Chain
            myAP.Mating_Assembly_Position = objActivePosition.strName
        Else
            myAP.intMateType = MateType.None
            myAP.dblZ = 0

        End If

    End Sub
    Private Sub btnAddNewBeltPulley_Click(sender As System.Object, e As System.EventArgs) Handles btnAccept.Click

        Dim objA As AnnotationBeltPulley
        If CheckForDuplicateName(objNew.strName) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
            Exit Sub
        End If
        objA = objDraleLor.GetDefaultAnnotation(objNew.Annotation)
        If Not objA Is Nothing Then
            objNew.Annotation = objA
        End If

        ' The position name is built from the pulley name as it stands at accept time, so a rename
        ' made in the grid carries through.
        myAP.strName = "ap" & objNew.strName
        frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)

        objDraleLor.subZoomToFit()
        frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
        frmDraleLor.PartTree.ExpandAll()


        Me.Close()

    End Sub

    Private Sub frmAddPulley_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub

End Class
