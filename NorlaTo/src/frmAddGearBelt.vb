' Dialog that creates a gear-belt pulley, shows it in a property grid, and adds it to the
' assembly. If the active component is a GearBelt, the new pulley gets two more teeth, the same
' belt pitch and width, and a belt-or-chain mate to the active position. The centre distance is
' 1.5 times the new pitch diameter. Otherwise it is placed unmated at Z = 0. On accept, the name
' is checked for duplicates and the default annotation is applied. The pulley is then added, the
' view is zoomed to fit and the part tree is rebuilt.
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows

Partial Public Class frmAddGearBelt

    Protected m_strNewName As String 'Holds name entered by operator
    Dim objNew As New GearBelt("tempname")
    Dim myAP As New AssyPosition("Location")

    Public Sub New()
        MyBase.New()
        ' Stores this instance in objAddGearBelt before its controls are created.
        objAddGearBelt = Me

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAddGearBelt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If objRegistration.VerifySerialNumber = False Then
            Me.Close()
        End If
        Dim myindex As Integer = 1
        Me.Location = New Point(150 + objDraleLor.Location.X, 50 + objDraleLor.Location.Y)
        objNew.strName = "GearBelt" & (Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00"))
        Dim myactive As Object = objActiveComponent
        Me.grdAddComponent.SelectedObject = objNew
        If TypeOf (myactive) Is GearBelt Then
            ' Example: a 24-tooth active pulley gives a 26-tooth new one.
            objNew.intNumberOfTeeth = CType(myactive.intNumberOfTeeth + 2, Integer)
            objNew.Belt_Pitch = myactive.Belt_Pitch
            objNew.Belt_Width = myactive.Belt_Width
            ' Read after the teeth and pitch are assigned. Example: a pitch diameter of 2.0 gives
            ' a centre distance of 3.0.
            myAP.dblCenterDistanceGearBelt = objNew.dblPitchDiameter * 1.5
            myAP.intMateType = MateType.Belt_or_Chain
            myAP.Mating_Assembly_Position = objActivePosition.strName
        Else
            myAP.intMateType = MateType.None
            myAP.dblZ = 0
        End If
    End Sub

    Private Sub btnAddNewGearBelt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        If (CheckForDuplicateName(objNew.strName)) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
        Else
            ' The annotation is applied at accept time, after any grid edits, not at load as in
            ' the bevel dialog.
            Dim AV As AnnotationGearBelt = CType(objDraleLor.GetDefaultAnnotation(objNew.Annotation), AnnotationGearBelt)
            If AV IsNot Nothing Then
                objNew.Annotation = AV
            End If
            myAP.strName = "ap" & objNew.strName
            frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)
            ' Rescales the view so the newly added pulley is shown.
            objDraleLor.subZoomToFit()

            'Update Part Treeview
            frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
            frmDraleLor.PartTree.ExpandAll()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same layout rule as the bevel dialog: the grid fills the form and the buttons sit at fixed
    ''' offsets from the bottom-right corner.
    ''' </summary>
    Private Sub frmAddGearBelt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub
End Class
