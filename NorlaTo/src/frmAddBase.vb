' Supplies the shared behaviour of the add-component dialogs. While a dialog is open, the shared
' flag AddingNewComponent is True; it is set on Load and cleared on Closing. Derived forms call
' CheckForDuplicateName before they commit a new part. When a GearBelt is edited in the property
' grid, a change of Belt_Pitch fills in a matching Belt_Width. A shared helper places a new name
' into a tree under the node whose text matches a mating part.
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows

<Serializable(), _
 DefaultProperty("Gear_Standard")> _
Partial Public Class frmAddBase

    Protected sngMateAngle As Single
    Protected intNewTeeth As Integer = 20

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Depth-first walk that adds strName as a child of the first node at a level whose Text equals
    ''' strMatingGear, then leaves that level's loop. A match inside a subtree only ends the loop at
    ''' that depth, so the walk still goes on to later siblings at the outer levels. If
    ''' strMatingGear is "No mate specified", the name is inserted under the first node examined,
    ''' unless that node's text matches. An empty collection adds nothing.
    ''' </summary>
    Public Shared Sub AddComponentToTreeView2(ByVal myNode As TreeNodeCollection, ByVal strName As String, ByVal strMatingGear As String)
        Dim myChildNode As TreeNode
        For Each myChildNode In myNode
            If myChildNode.Text = strMatingGear Then
                myChildNode.Nodes.Add(New TreeNode(strName))
                Exit For
            ElseIf strMatingGear = "No mate specified" Then
                myChildNode.Nodes.Insert(-1, New TreeNode(strName))
                Exit For
            Else
                AddComponentToTreeView2(myChildNode.Nodes, strName, strMatingGear)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pairs with frmAddBase_Closing, so the flag is True only while the dialog is open.
    ''' </summary>
    Private Sub frmAddBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddingNewComponent = True
    End Sub

    Protected Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each entry in colGears is read late-bound through its strname member. Returns True at the
    ''' first equal name and False when nothing matches, including when the collection is empty.
    ''' </summary>
    Protected Function CheckForDuplicateName(ByVal strNewName As String) As Boolean
        Dim myGear As Object
        For Each myGear In colGears
            If ((strNewName) = (myGear.strname)) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub frmAddBase_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        AddingNewComponent = False
    End Sub

    ''' <summary>
    ''' Acts only when the grid shows a GearBelt: GearBeltOpen is fixed at True, so the test is
    ''' simply TypeOf.
    ''' </summary>
    Private Sub grdAddComponent_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles grdAddComponent.PropertyValueChanged
        Dim GearBeltOpen As Boolean = True
        If GearBeltOpen = (TypeOf grdAddComponent.SelectedObject Is GearBelt) Then
            Dim objGB As GearBelt = CType(grdAddComponent.SelectedObject, GearBelt)
            ' Only a Belt_Pitch edit resets the width. For example, choosing HTS_8mm writes "85mm
            ' Belt Width". A pitch with no Case here keeps its current width.
            If e.ChangedItem.Label = "Belt_Pitch" Then
                Select Case objGB.Belt_Pitch
                    Case GearBelt.BeltPitch.MXL_Pitch_0_080in
                        objGB.Belt_Width = "0.125in Belt Width"
                    Case GearBelt.BeltPitch.XXL_Pitch_0_0816in
                        objGB.Belt_Width = "0.625in Belt Width"
                    Case GearBelt.BeltPitch.XL_Pitch_0_200in
                        objGB.Belt_Width = "0.375in Belt Width"
                    Case GearBelt.BeltPitch.L_Pitch_0_375in
                        objGB.Belt_Width = "1.000in Belt Width"
                    Case GearBelt.BeltPitch.H_Pitch_0_500in
                        objGB.Belt_Width = "3.000in Belt Width"
                    Case GearBelt.BeltPitch.XH_Pitch_0_875in
                        objGB.Belt_Width = "4.000in Belt Width"
                    Case GearBelt.BeltPitch.HTS_5mm
                        objGB.Belt_Width = "25mm Belt Width"
                    Case GearBelt.BeltPitch.HTS_8mm
                        objGB.Belt_Width = "85mm Belt Width"
                    Case GearBelt.BeltPitch.HTS_14mm
                        objGB.Belt_Width = "170mm Belt Width"
                    Case GearBelt.BeltPitch.HTS_20mm
                        objGB.Belt_Width = "340mm Belt Width"
                    Case GearBelt.BeltPitch.HTD_3mm
                        objGB.Belt_Width = "15mm Belt Width"
                    Case GearBelt.BeltPitch.HTD_5mm
                        objGB.Belt_Width = "25mm Belt Width"
                    Case GearBelt.BeltPitch.HTD_8mm
                        objGB.Belt_Width = "85mm Belt Width"
                    Case GearBelt.BeltPitch.T_2_5_Form_SE_DIN_7721, GearBelt.BeltPitch.T_2_5_Form_N_DIN_7721
                        objGB.Belt_Width = "10mm Belt Width"
                    Case GearBelt.BeltPitch.T_5_Form_SE_DIN_7721, GearBelt.BeltPitch.T_5_Form_N_DIN_7721
                        objGB.Belt_Width = "25mm Belt Width"
                    Case GearBelt.BeltPitch.T_10_Form_SE_DIN_7721, GearBelt.BeltPitch.T_10_Form_N_DIN_7721
                        objGB.Belt_Width = "50mm Belt Width"
                    Case GearBelt.BeltPitch.T_20_Form_SE_DIN_7721, GearBelt.BeltPitch.T_20_Form_N_DIN_7721
                        objGB.Belt_Width = "100mm Belt Width"
                End Select
            End If
        End If
        ' Runs after every property change, so the grid redisplays any width written above.
        Me.grdAddComponent.Refresh()
    End Sub
End Class
