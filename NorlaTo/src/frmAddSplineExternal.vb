''' <summary>
''' Dialog for defining a new external spline and adding it to the assembly with its own assembly
''' position. Load checks the serial number, places the form, and gives the spline a numbered
''' default name. It also sets deviation h with tolerance grade 8. If the active component is an
''' internal spline, it copies that spline's tooth geometry and mates the new position to the active
''' one as a shaft. On accept it rejects a duplicate name, applies any default annotation, and hands
''' the position and spline to the main form before refreshing the view.
''' </summary>
Public Class frmAddSplineExternal
    Inherits frmAddBase
    Protected m_strNewName As String
    Private objNew As New SplineExternal("tempname")
    Private myAP As New AssyPosition("Location")

    Private Sub frmAddSplineExternal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' initialize position for form
        If Not objRegistration.VerifySerialNumber Then
            Me.Close()
        End If
        Dim intCount As Integer = 1
        Dim ptForm As Point
        ptForm.X = 150 + objDraleLor.Location.X
        ptForm.Y = 50 + objDraleLor.Location.Y
        Me.Location = ptForm

        objNew.strName = "SplineExternal" & Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")

        Dim ssType As Object = objActiveComponent

        grdAddComponent.SelectedObject = objNew
        objNew.Deviation = SplineExternal.enmTolerance_Position.h
        objNew.Tolerance_Grade = 8
        If TypeOf (ssType) Is SplineInternal Then
            objNew.dblDiametralPitch = ssType.dblDiametralPitch
            objNew.Standard = ssType.Standard
            objNew.dblPressureAngle = ssType.dblPressureAngle
            objNew.intNumberOfTeeth = ssType.intNumberOfTeeth
            ' The addendum modification coefficient is negated to mirror the internal spline's;
            ' for example, 0.2 becomes -0.2.
            objNew.dblAddModCoef = -ssType.dblAddModcoef
            objNew.dblFaceWidth = ssType.dblfacewidth
            myAP.intMateType = MateType.Shaft
            myAP.Mating_Assembly_Position = objActivePosition.strName
        Else
            ' With no internal spline to mate with, the new position starts unconnected.
            myAP.intMateType = MateType.None
        End If

    End Sub
    ''' <summary>
    ''' The name is read from objNew here rather than at load, so any edit made in the grid is what
    ''' gets checked. On a duplicate the form stays open for a rename.
    ''' </summary>
    Private Sub btnAddNewBeltPulley_Click(sender As System.Object, e As System.EventArgs) Handles btnAccept.Click
        Dim objA As AnnotationSplineExternal
        If CheckForDuplicateName(objNew.strName) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
            Exit Sub
        End If
        ' The annotation is replaced only when a default is found; otherwise the spline keeps its
        ' own.
        objA = objDraleLor.GetDefaultAnnotation(objNew.Annotation)
        If Not objA Is Nothing Then
            objNew.Annotation = objA
        End If

        myAP.strName = "ap" & objNew.strName
        frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)


        objDraleLor.subZoomToFit()
        frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
        frmDraleLor.PartTree.ExpandAll()


        Me.Close()

    End Sub

    Private Sub frmAddSplineExternal_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub
End Class
