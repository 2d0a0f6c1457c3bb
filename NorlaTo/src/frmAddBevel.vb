' Creates a bevel gear through a property grid and adds it to the assembly. On load, the gear gets
' a numbered default name and the default annotation. If the active component is a bevel, the new
' gear is set up as its mate: same pitch and tooth count, negated addendum modification,
' complementary tooth thickness and opposite spiral hand. On accept, the name is checked for
' duplicates and the gear is added with its assembly position. If it is then the only position, a
' second mating bevel is built the same way. Finally the part tree is rebuilt and expanded.
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows

Partial Public Class frmAddBevel

    Protected m_strNewName As String 'Holds name entered by operator
    ''' <summary>
    ''' Built when the form is constructed and edited by the operator through the grid;
    ''' btnAccept_Click adds this same object.
    ''' </summary>
    Dim objNew As New Bevel("tempname")
    ''' <summary>
    ''' Holds the mate settings for the new bevel. It is named only at accept time and later
    ''' referenced by AddSecondBevel.
    ''' </summary>
    Dim myAP As New AssyPosition("Location")

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmAddBevel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Close is called here, but the remaining statements of this handler still run.
        If objRegistration.VerifySerialNumber = False Then
            Me.Close()
        End If
        Dim myindex As Integer = 1
        Me.Location = New Point(150 + objDraleLor.Location.X, 50 + objDraleLor.Location.Y)
        ' Example: with 3 assembly positions the default name is "Bevel04".
        objNew.strName = "Bevel" & (Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00"))
        Dim myactive As Object = objActiveComponent
        Me.grdAddComponent.SelectedObject = objNew
        ' The annotation is replaced only when a default is returned.
        Dim AV As AnnotationBevel = CType(objDraleLor.GetDefaultAnnotation(objNew.Annotation), AnnotationBevel)
        If AV IsNot Nothing Then
            objNew.Annotation = AV
        End If
        ' Units are assigned before the dimensional values are copied from the active bevel.
        If TypeOf (myactive) Is Bevel Then
            myAP.intMateType = MateType.Gear
            myAP.Mating_Assembly_Position = objActivePosition.strName
            If objNew.Units <> myactive.Units Then
                objNew.Units = myactive.Units
            End If

            objNew.dblDiametralPitch = myactive.dblDiametralPitch
            objNew.intNumberOfTeeth = myactive.intNumberOfTeeth
            objNew.dblAddModCoef = -myactive.dblAddModcoef
            objNew.dblCrowntoBack = myactive.dblCrowntoBack
            objNew.dblFaceWidth = myactive.dblfacewidth
            objNew.Spiral_Angle = myactive.Spiral_Angle
            ' The two tooth thicknesses add up to one circular pitch. Example: circular pitch
            ' 0.3927 and mate thickness 0.2000 give 0.1927.
            objNew.dblToothThickness = myactive.dblCirclePitch - myactive.dblToothThickness
            If myactive.Spiral_Direction = Bevel.SpiralDirection.Left_hand Then
                objNew.Spiral_Direction = Bevel.SpiralDirection.Right_Hand
            Else
                objNew.Spiral_Direction = Bevel.SpiralDirection.Left_hand
            End If
        Else
            ' With no active bevel, the new gear is placed unmated.
            myAP.intMateType = MateType.None
        End If
    End Sub


    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        If (CheckForDuplicateName(objNew.strName)) Then
            MessageBox.Show("A component with the proposed name for the new component already exists in the assembly." & vbLf & _
                            "Please change the name for the new component.")
        Else
            ' Example: gear "Bevel01" gets position "apBevel01".
            myAP.strName = "ap" & objNew.strName
            frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)
            ' A count of one after the add means this bevel stands alone, so a partner is created
            ' for it.
            If objAssemblyDraleLor.colAssyPositions.Count = 1 Then 'a second bevel would be mated to this one
                AddSecondBevel(objNew)
            End If
            'Update Part Treeview
            frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
            frmDraleLor.PartTree.ExpandAll()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same mating rules as frmAddBevel_Load, but with the just-created bevel as the
    ''' source.
    ''' </summary>
    Private Sub AddSecondBevel(ByVal objJustCreated As Bevel)
        'The first bevel must be mated to another bevel.  Add a second bevel for this mate
        Dim MyOtherBVL As New Bevel("Bevel02")
        ' This local myAP hides the field, so Me.myAP on the next lines refers to the first
        ' bevel's position, which becomes the mate.
        Dim myAP As New AssyPosition("apBevel0")
        myAP.intMateType = MateType.Gear
        myAP.Mating_Assembly_Position = Me.myAP.strName
        If MyOtherBVL.Units <> objJustCreated.Units Then
            MyOtherBVL.Units = objJustCreated.Units
        End If
        MyOtherBVL.dblDiametralPitch = objJustCreated.dblDiametralPitch
        MyOtherBVL.intNumberOfTeeth = objJustCreated.intNumberOfTeeth
        MyOtherBVL.dblAddModCoef = -objJustCreated.dblAddModCoef
        MyOtherBVL.dblCrowntoBack = objJustCreated.dblCrowntoBack
        MyOtherBVL.dblFaceWidth = objJustCreated.dblFaceWidth
        MyOtherBVL.Spiral_Angle = objJustCreated.Spiral_Angle
        MyOtherBVL.dblToothThickness = objJustCreated.dblCirclePitch - objJustCreated.dblToothThickness
        If objJustCreated.Spiral_Direction = Bevel.SpiralDirection.Left_hand Then
            MyOtherBVL.Spiral_Direction = Bevel.SpiralDirection.Right_Hand
        Else
            MyOtherBVL.Spiral_Direction = Bevel.SpiralDirection.Left_hand
        End If
        frmDraleLor.AddNewObjectToCollection(myAP, MyOtherBVL, True)
    End Sub

    ''' <summary>
    ''' Keeps the grid filling the form and the buttons at fixed offsets from the bottom-right
    ''' corner. Example: a height of 400 gives a grid of 308 and a button top of 324.
    ''' </summary>
    Private Sub frmAddBevel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        grdAddComponent.Height = Me.Size.Height - 92
        btnCancel.Top = Me.Size.Height - 76
        btnAccept.Top = Me.Size.Height - 76
        btnCancel.Left = Me.Size.Width - 252
        btnAccept.Left = Me.Size.Width - 138
    End Sub

End Class
