''' <summary>
''' Dialog for defining a new internal spline and adding it to the assembly with its own assembly
''' position. Load checks the serial number, places the form, and shows a numbered default spline in
''' the grid. If the active component is an external spline, it copies that spline's pitch, pressure
''' angle, standard and tooth count and mates the new position as a shaft. Otherwise the new
''' position starts as a bore mate. On accept the same sequence as the other add dialogs runs:
''' duplicate-name check, default annotation, handing both objects to the main form, then view and
''' tree refresh.
''' </summary>
Public Class frmAddSplineInternal
    Inherits frmAddBase
    Protected m_strNewName As String
    Private objNew As New SplineInternal("tempname")
    Private myAP As New AssyPosition("Location")

    Private Sub frmAddSplineInternal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' initialize position for form
        If Not objRegistration.VerifySerialNumber Then
            Me.Close()
        End If
        Dim intCount As Integer = 1
        Dim ptForm As Point

        ptForm.X = 150 + objDraleLor.Location.X
        ptForm.Y = 50 + objDraleLor.Location.Y
        Me.Location = ptForm
        Dim ssType As Object = objActiveComponent

        objNew.strName = "SplineInternal" & Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")
        grdAddComponent.SelectedObject = objNew
        If TypeOf (ssType) Is SplineExternal Then
            objNew.dblDiametralPitch = ssType.dblDiametralPitch
            objNew.dblPressureAngle = ssType.dblPressureAngle
            objNew.Standard = ssType.Standard
            objNew.intNumberOfTeeth = ssType.intNumberOfTeeth
            ' The addendum modification is negated to mirror the external spline's; for example,
            ' 0.3 becomes -0.3.
            objNew.dblAddendumModification = -ssType.dblAddendumModification
            ' The face width is half of the external spline's; for example, 1.0 gives 0.5.
            objNew.dblFaceWidth = ssType.dblfacewidth / 2

            myAP.intMateType = MateType.Shaft
            myAP.Mating_Assembly_Position = objActivePosition.strName
        Else
            myAP.intMateType = MateType.Bore

        End If

    End Sub
    Private Sub btnAddNewBeltPulley_Click(sender As System.Object, e As System.EventArgs) Handles btnAccept.Click

        Dim objA As AnnotationSplineInternal
        If CheckForDuplicateName(objNew.strName) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
            Exit Sub
        End If
        objA = objDraleLor.GetDefaultAnnotation(objNew.Annotation)
        If Not objA Is Nothing Then
            objNew.Annotation = objA
        End If

        ' The "ap" prefix ties the position name to the spline name; for example, SplineInternal03
        ' gives apSplineInternal03.
        myAP.strName = "ap" & objNew.strName
        frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)


        objDraleLor.subZoomToFit()
        frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
        frmDraleLor.PartTree.ExpandAll()


        Me.Close()

    End Sub

    ''' <summary>
    ''' Fixed offsets keep the grid and buttons pinned to the bottom-right corner. For example, a
    ''' 400 by 400 form gives a grid 308 high, buttons at top 324, Cancel at left 148 and Accept at
    ''' left 262.
    ''' </summary>
    Private Sub frmAddSplineInternal_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138

    End Sub

    Private Sub grdAddComponent_Click(sender As System.Object, e As System.EventArgs)

    End Sub
End Class
