' Dialog for defining a new roller-chain sprocket and adding it to the assembly with its own
' assembly position. Load checks the serial number, places the form, and gives the sprocket a
' numbered default name. If the active component is also a sprocket, it copies that sprocket's
' chain settings and sets up a belt-or-chain mate to the active position. On accept it rejects a
' duplicate name, applies any default annotation, and passes the position and sprocket to the main
' form, which then refreshes its view and part tree.
Imports System.Math

Public Class frmAddSprocket
    Inherits frmAddBase
    Protected m_strNewName As String
    Private objNew As New Sprocket("tempname")
    Private myAP As New AssyPosition("Location")

    Private Sub frmAddSprocket_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' initialize position for form
        If Not objRegistration.VerifySerialNumber Then
            Me.Close()
        End If
        Dim intCount As Integer = 1
        Dim ptForm As Point
        ptForm.X = 150 + objDraleLor.Location.X
        ptForm.Y = 50 + objDraleLor.Location.Y
        Me.Location = ptForm

        ' The default number comes from the count of colGears plus one, padded to two digits; for
        ' example, 6 gives Sprocket07.
        objNew.strName = "Sprocket" & Format(colGears.Count + 1, "00")

        Dim ssType As Object = objActiveComponent
        grdAddComponent.SelectedObject = objNew
        If TypeOf (ssType) Is Sprocket Then
            ' The new sprocket gets two more teeth than the active one; for example, 18 gives 20.
            objNew.intNumberofTeeth = ssType.intNumberOfTeeth + 2
            objNew.Chain_Number = ssType.Chain_Number
            objNew.Number_of_Strands = ssType.Number_of_Strands
            objNew.Chain_Series = ssType.Chain_Series
            objNew.Double_Pitch_Single_Duty = ssType.Double_Pitch_Single_Duty
            objNew.Pointed_Tooth = ssType.Pointed_Tooth

            ' Computed only after the tooth count and chain fields are copied, so it uses the
            ' pitch diameter objNew reports at that point, times 1.5.
            myAP.dblCenterDistanceChain = objNew.dblPitchDiameter * 1.5
            myAP.intMateType = MateType.Belt_or_Chain
            myAP.Mating_Assembly_Position = objActivePosition.strName
        Else
            myAP.intMateType = MateType.None
            ' A position with no mate is placed at Z = 0.
            myAP.dblZ = 0

        End If

    End Sub
    Private Sub btnAdccept_Click(sender As System.Object, e As System.EventArgs) Handles btnAccept.Click

        Dim objA As AnnotationSprocket

        ' On a duplicate the handler exits before anything is added, leaving the dialog open for a
        ' rename.
        If CheckForDuplicateName(objNew.strName) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
            Exit Sub
        End If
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

    Private Sub frmAddSprocket_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub
End Class
