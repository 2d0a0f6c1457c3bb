''' <summary>
''' Drives a dialog that creates a worm gear set, shows it in a property grid for editing and adds
''' it to the assembly when accepted. On load it applies the default worm annotation, names the set
''' from the assembly position count and prepares an unmated assembly position. On accept it rejects
''' a duplicate name, then adds the set, zoom-fits the view, switches it to the isometric view and
''' rebuilds the part tree.
''' </summary>
Public Class frmAddWormGearSet
    Inherits frmAddBase
    Private objNew As New WormGearSet("tempname")
    Private myAP As New AssyPosition("Location")


    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

        If CheckForDuplicateName(objNew.strName) = True Then
            MessageBox.Show("A component with the proposed name for the new component already " & _
                            "exists in the assembly." & vbLf + _
                            "Please change the name for the new component.")
        Else
            ' The position name is taken from the set's current name, which may have been edited
            ' in the grid, for example "apWormGearSet05".
            myAP.strName = "ap" + objNew.strName
            frmDraleLor.AddNewObjectToCollection(myAP, objNew, True)
            objDraleLor.subZoomToFit()
            objDraleLor.IsometricCI()
            frmDraleLor.UpdatePartTreeView(objDraleLor.PartTree)
            frmDraleLor.PartTree.ExpandAll()
            Me.Close()
        End If


    End Sub
    Private Sub frmAddWormGearSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not objRegistration.VerifySerialNumber Then
            Me.Close()
        End If
        Dim tint As Integer = 1
        Dim x As New Point(150 + objDraleLor.Location.X, 50 + objDraleLor.Location.Y)

        Me.Location = x

        Dim theAnnotation As AnnotationWorm = objDraleLor.GetDefaultAnnotation(objNew.Annotation)

        If theAnnotation IsNot Nothing Then
            objNew.Annotation = theAnnotation  'assign these annotations
        End If

        ' Numbered from the assembly position count plus one: with four positions the name is
        ' WormGearSet05.
        objNew.strName = "WormGearSet" & Format(objAssemblyDraleLor.colAssyPositions.Count + 1, "00")
        Dim objActive = objActiveComponent
        Me.grdAddComponent.SelectedObject = objNew

        If Not objActive Is Nothing Then
            ' Either way the mate type is None. When no component is active, the active position's
            ' name is still recorded as the mating position. Otherwise Z is set to zero.
            If Not ComponentActive() = ComponentActiveType.ComponentActive Then
                myAP.intMateType = MateType.None
                myAP.Mating_Assembly_Position = objActivePosition.strName
            Else
                myAP.intMateType = MateType.None
                myAP.dblZ = 0.0#

            End If

        End If


    End Sub

    Private Sub frmAddWormGearSet_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With Me
            ' Uses the same bottom-right offsets as the spur dialog, so a height of 400 gives a
            ' grid height of 308.
            grdAddComponent.Height = .Size.Height - 92
            Me.btnCancel.Top = .Size.Height - 76
            Me.btnAccept.Top = .Size.Height - 76
            Me.btnCancel.Left = .Size.Width - 252
            Me.btnAccept.Left = .Size.Width - 138
        End With
    End Sub
End Class
