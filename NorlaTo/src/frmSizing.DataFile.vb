' Collects the spur gear sizing results into one table and writes it out as an Excel sheet, a text
' report or a CSV file. CreateDataFile first builds a flat array in which every four slots form
' one row: term, symbol, pinion value and gear value. It reads the values from the sizing objects,
' the gear objects, the loading combo box and form-level fields. The chosen output branch then
' walks that array four slots at a time. The thread culture is switched to en-US while the values
' are formatted and written, and each branch restores the saved culture before it returns.
Partial Public Class frmSizing
    Inherits System.Windows.Forms.Form

#Region " CreateDataFile Method "

    ''' <summary>
    ''' Builds the rows in a fixed order: the input data section, the bending strength section, then
    ''' the pitting resistance section. It then renders them for the FileType passed in, and any
    ''' other FileType writes nothing. In the text and CSV forms, a pinion value that starts with
    ''' "~" marks a row whose single value applies to both members.
    ''' </summary>
    Public Sub CreateDataFile(ByVal FileType As DataFileType)

        Dim i As Integer = 1
        Dim blnFound As Boolean = False
        Dim strCellRange1, strActiveCell, strCellRange2 As String
        ' Upper bound 3 gives four slots, which hold exactly one row. Each later ReDim adds one
        ' more row of four slots.
        Dim arrData(3) As Object
        Dim myCultureInfo As System.Globalization.CultureInfo

        ' Holds the user's culture so it can be put back on every exit path.
        myCultureInfo = System.Globalization.CultureInfo.CurrentCulture
        ' With en-US active, Format and the implicit number-to-string conversions use "." as the
        ' decimal point and "," as the thousands separator, whatever the user's locale. The CSV
        ' output depends on this, since its fields are comma-separated.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", False)
        Const TORQUE As String = "#0.000000"
        Const TORQUE2 As String = "#0.0000"

        ' Base name for the text and CSV files and for the Name line in their headers. Removing
        ' backslashes keeps the name from adding a folder level to the path.
        strActiveCell = "temp01"
        strActiveCell = Replace(strActiveCell, "\", "")

        ' The "~" marker goes in front of values that both members share. Excel gets no marker, so
        ' the shared value simply appears in both the pinion and gear cells.
        Dim strPrefix As String = "~"

        If FileType = DataFileType.Excel Then
            strPrefix = ""
        End If


        ' Slots are addressed from the end of the array, Length - 4 through Length - 1. The same
        ' four statements therefore fill the newest row after every resize.
        arrData(arrData.Length - 4) = "INPUT DATA"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = ""
        arrData(arrData.Length - 1) = ""


        ' The new upper bound is Length + 3, so the array grows by four. For example, a length of
        ' 4 becomes 8, and the new row occupies slots 4 to 7. Preserve keeps the rows already
        ' filled.
        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Torque IN LBS"
        arrData(arrData.Length - 3) = "T"
        ' Values are stored as whatever object the property returns. Excel receives them
        ' unchanged, while the text and CSV branches convert them to strings when they print.
        arrData(arrData.Length - 2) = mySpurSizingp.Torque
        arrData(arrData.Length - 1) = mySpurSizingg.Torque

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Input Horse Power"
        arrData(arrData.Length - 3) = "HP"
        arrData(arrData.Length - 2) = mySpurSizingp.HorsePower
        arrData(arrData.Length - 1) = "n/a"

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Load, LBS (along pitch line)"
        arrData(arrData.Length - 3) = "REQ WP"
        ' Concatenating the marker turns the value into a string. The gear slot repeats the pinion
        ' value because a single figure covers the pair.
        arrData(arrData.Length - 2) = strPrefix & mySpurSizingp.ToothLoad
        arrData(arrData.Length - 1) = mySpurSizingp.ToothLoad

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Revolutions Per Minute"
        arrData(arrData.Length - 3) = "RPM"
        arrData(arrData.Length - 2) = mySpurSizingp.RPM
        arrData(arrData.Length - 1) = mySpurSizingg.RPM

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Safe Material Stress (Static) PSI"
        arrData(arrData.Length - 3) = "S"
        arrData(arrData.Length - 2) = objSpurPinion.Safe_Bending_Strength_PSI
        arrData(arrData.Length - 1) = objSpurGear.Safe_Bending_Strength_PSI

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Pitch Line Velocity Feet/Minute"
        arrData(arrData.Length - 3) = "V"
        arrData(arrData.Length - 2) = strPrefix & mySpurSizingp.PitchLineVelocity
        arrData(arrData.Length - 1) = mySpurSizingp.PitchLineVelocity

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Number of Teeth"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = objSpurPinion.Number_of_teeth.ToString
        arrData(arrData.Length - 1) = objSpurGear.Number_of_teeth.ToString

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Diametral Pitch, Normal"
        arrData(arrData.Length - 3) = "DPn"
        arrData(arrData.Length - 2) = strPrefix & objSpurPinion.Pitch_Diametral_Normal
        arrData(arrData.Length - 1) = objSpurPinion.Pitch_Diametral_Normal

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Helix Angle"
        arrData(arrData.Length - 3) = "PSI(s)"
        arrData(arrData.Length - 2) = strPrefix & objSpurPinion.Helix_Angle
        arrData(arrData.Length - 1) = objSpurPinion.Helix_Angle

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Face Width"
        arrData(arrData.Length - 3) = "G"
        arrData(arrData.Length - 2) = objSpurPinion.Face_Width
        arrData(arrData.Length - 1) = objSpurGear.Face_Width

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Thickness Area"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = mySpurSizingp.ToothThicknessArea
        arrData(arrData.Length - 1) = mySpurSizingg.ToothThicknessArea

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Load Safe"
        arrData(arrData.Length - 3) = "W"
        arrData(arrData.Length - 2) = mySpurSizingp.ToothLoadSafe
        arrData(arrData.Length - 1) = mySpurSizingg.ToothLoadSafe

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Thickness PSI Capacity"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = mySpurSizingp.ToothThicknessPSIcap
        arrData(arrData.Length - 1) = mySpurSizingg.ToothThicknessPSIcap

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Thickness PSI Actual"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = mySpurSizingp.ToothThicknessPSIactual
        arrData(arrData.Length - 1) = mySpurSizingg.ToothThicknessPSIactual

        ' An all-empty row prints as a blank spacer line between sections.
        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = ""
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = ""
        arrData(arrData.Length - 1) = ""


        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "BENDING STRENGTH"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = ""
        arrData(arrData.Length - 1) = ""

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Type of Loading"
        arrData(arrData.Length - 3) = ""
        ' The loading type is the combo box's current text, so the report reflects whatever is
        ' selected when this runs.
        arrData(arrData.Length - 2) = strPrefix & cboLoadingType.Text
        arrData(arrData.Length - 1) = cboLoadingType.Text

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Load Pressure Angle"
        arrData(arrData.Length - 3) = "anL"
        arrData(arrData.Length - 2) = mySpurSizingp.LoadPAdeg
        arrData(arrData.Length - 1) = mySpurSizingg.LoadPAdeg

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Height of Lewis Parabola"
        arrData(arrData.Length - 3) = "hF"
        arrData(arrData.Length - 2) = mySpurSizingp.hF_HeightofLewisParabola
        arrData(arrData.Length - 1) = mySpurSizingg.hF_HeightofLewisParabola

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Thickness at Critical Section"
        arrData(arrData.Length - 3) = "sF"
        arrData(arrData.Length - 2) = mySpurSizingp.sF_ToothThicknessAtCriticalSection
        arrData(arrData.Length - 1) = mySpurSizingg.sF_ToothThicknessAtCriticalSection

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Helical Factor"
        arrData(arrData.Length - 3) = "Ch"
        arrData(arrData.Length - 2) = mySpurSizingp.Ch
        arrData(arrData.Length - 1) = mySpurSizingg.Ch

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Helix Angle Factor"
        arrData(arrData.Length - 3) = "Kpsi"
        arrData(arrData.Length - 2) = mySpurSizingp.Kpsi
        arrData(arrData.Length - 1) = mySpurSizingg.Kpsi

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Minimum Radius of Curvature"
        arrData(arrData.Length - 3) = "oF"
        arrData(arrData.Length - 2) = mySpurSizingp.oF_MinRadOfCurvature
        arrData(arrData.Length - 1) = mySpurSizingg.oF_MinRadOfCurvature

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Load Sharing Factor"
        arrData(arrData.Length - 3) = "mN"
        arrData(arrData.Length - 2) = mySpurSizingp.mN
        arrData(arrData.Length - 1) = mySpurSizingg.mN

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Helical Overlap Factor"
        arrData(arrData.Length - 3) = "CV"
        arrData(arrData.Length - 2) = mySpurSizingp.CV
        arrData(arrData.Length - 1) = mySpurSizingg.CV

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Axial Contact Ratio"
        arrData(arrData.Length - 3) = "mF"
        arrData(arrData.Length - 2) = mySpurSizingp.mF
        arrData(arrData.Length - 1) = mySpurSizingg.mF

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Stress Correction Factor"
        arrData(arrData.Length - 3) = "Kf"
        arrData(arrData.Length - 2) = mySpurSizingp.Kf_StressCorrectionFactor
        arrData(arrData.Length - 1) = mySpurSizingg.Kf_StressCorrectionFactor

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Tooth Form Factor (calculated)"
        arrData(arrData.Length - 3) = "Y"
        arrData(arrData.Length - 2) = mySpurSizingp.Y_ToothFormFactor
        arrData(arrData.Length - 1) = mySpurSizingg.Y_ToothFormFactor

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Geometry Factor for Bending Strength"
        arrData(arrData.Length - 3) = "J"
        arrData(arrData.Length - 2) = mySpurSizingp.J_GeometryFactorBending
        arrData(arrData.Length - 1) = mySpurSizingg.J_GeometryFactorBending

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = ""
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = ""
        arrData(arrData.Length - 1) = ""

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "PITTING RESISTANCE"
        arrData(arrData.Length - 3) = ""
        arrData(arrData.Length - 2) = ""
        arrData(arrData.Length - 1) = ""

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Poisson's Ratio"
        arrData(arrData.Length - 3) = "U"
        arrData(arrData.Length - 2) = objSpurPinion.Poissons_Ratio
        arrData(arrData.Length - 1) = objSpurGear.Poissons_Ratio

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Modulus of Elasticity PSI"
        arrData(arrData.Length - 3) = "E"
        ' The grouping format yields text such as "30,000,000.0" under en-US. In the CSV these
        ' commas stay inside the quoted field.
        arrData(arrData.Length - 2) = Format(objSpurPinion.sngModulusOfElasticityPSI, "#,##0.0")
        arrData(arrData.Length - 1) = Format(objSpurGear.sngModulusOfElasticityPSI, "#,##0.0")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Elastic Coefficient"
        arrData(arrData.Length - 3) = "Cp"
        ' The pitting section mostly formats values to two decimals here. The pinion object's
        ' factors stand for both members.
        arrData(arrData.Length - 2) = strPrefix & Format(dblCp, "0.00")
        arrData(arrData.Length - 1) = Format(dblCp, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Transmitted Tangential Load, LB"
        arrData(arrData.Length - 3) = "Wt"
        arrData(arrData.Length - 2) = strPrefix & Format(mySpurSizingp.dblToothLoad, "0.0")
        arrData(arrData.Length - 1) = Format(mySpurSizingp.dblToothLoad, "0.0")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Overload Factor"
        arrData(arrData.Length - 3) = "Ko"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKo, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKo, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Dynamic Factor"
        arrData(arrData.Length - 3) = "Kv"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKv, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKv, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Size Factor"
        arrData(arrData.Length - 3) = "Ks"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKs, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKs, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Load Distribution Factor"
        arrData(arrData.Length - 3) = "Ks"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKm, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKm, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Surface Condition Factor"
        arrData(arrData.Length - 3) = "Cf"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblCf, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblCf, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Stress Cycle Factor"
        arrData(arrData.Length - 3) = "ZN"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblZN, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblZN, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Hardness Ratio Factor"
        arrData(arrData.Length - 3) = "CH"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblCH, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblCH, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Safety Factor"
        arrData(arrData.Length - 3) = "SH"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblSH, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblSH, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Temperature Factor"
        arrData(arrData.Length - 3) = "KT"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKT, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKT, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Reliability Factor"
        arrData(arrData.Length - 3) = "KR"
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurPinion.dblKR, "0.00")
        arrData(arrData.Length - 1) = Format(objSpurPinion.dblKR, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Contact Load Factor PSI"
        arrData(arrData.Length - 3) = "K"
        arrData(arrData.Length - 2) = strPrefix & Format(dblK, "0.00")
        arrData(arrData.Length - 1) = Format(dblK, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Gear Ratio Factor"
        arrData(arrData.Length - 3) = "CG"
        arrData(arrData.Length - 2) = strPrefix & Format(dblCG, "0.00")
        arrData(arrData.Length - 1) = Format(dblCG, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Net Face Width of Narrowest Member"
        arrData(arrData.Length - 3) = "F"
        arrData(arrData.Length - 2) = strPrefix & Format(dblF, "0.00")
        arrData(arrData.Length - 1) = Format(dblF, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Geometry Factor for Pitting Resistance"
        arrData(arrData.Length - 3) = "I"
        ' The geometry factor is not passed through Format, so it appears as the property value
        ' converts to text.
        arrData(arrData.Length - 2) = strPrefix & mySpurSizingp.I_GeometryFactorPitting
        arrData(arrData.Length - 1) = mySpurSizingp.I_GeometryFactorPitting

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Allowable Contact Load Factor PSI"
        arrData(arrData.Length - 3) = "Kac"
        arrData(arrData.Length - 2) = strPrefix & Format(dblKac, "0.00")
        arrData(arrData.Length - 1) = Format(dblKac, "0.00")


        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Contact Stress PSI Actual"
        arrData(arrData.Length - 3) = "cs"
        arrData(arrData.Length - 2) = strPrefix & Format(dblsc, "0.00")
        arrData(arrData.Length - 1) = Format(dblsc, "0.00")

        ReDim Preserve arrData(arrData.Length + 3)
        arrData(arrData.Length - 4) = "Allowable Contact Stress, PSI"
        arrData(arrData.Length - 3) = "sac"
        ' Allowable contact stress is taken from the gear object and shared across both columns.
        arrData(arrData.Length - 2) = strPrefix & Format(objSpurGear.dblSac, "#,##0.0")
        arrData(arrData.Length - 1) = Format(objSpurGear.dblSac, "#,##0.0")


        If FileType = DataFileType.Excel Then

            'Create Excel Workbook
            strCellRange2 = "a2:d" & (arrData.Length / 4 + 1)
            ' With the 53 rows built above, the array has 212 slots. Then 212 / 4 + 1 = 54, which
            ' gives "a1:d54" for the bordered block including the header row, and "a2:d54" for the
            ' data below it.
            strCellRange1 = "a1:d" & (arrData.Length / 4 + 1)

            If arrData.Length < 5 Then

                'output or torque is zero - correct input data
                System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo

            Else

                Dim obj As Object

                ' OkCancel (1) combined with AbortRetryIgnore (2) gives 3, which is the
                ' Yes/No/Cancel button set. That is why the answer is compared with vbYes and
                ' vbNo, and anything else is treated as Cancel.
                Dim intAns As Integer = MsgBox("Would you like to create a new Excel Workbook?" & Chr(13) & _
                    "Or select No to add a sheet to the existing workbook.", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel _
                Or MsgBoxStyle.AbortRetryIgnore)

                If intAns = vbYes Then
                    'Yes is pressed
                    Try
                        ' Late-bound COM automation starts a new Excel instance. Any failure here,
                        ' such as Excel not being installed, ends the method after restoring the
                        ' culture.
                        obj = CreateObject("Excel.Application")
                        obj.Visible = True
                        obj.Workbooks.Add
                    Catch ex As Exception

                        MessageBox.Show("Excel is not available on this computer.", "NorlaTo", MessageBoxButtons.OK)
                        System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo
                        Exit Sub

                    End Try

                ElseIf intAns = vbNo Then
                    'No to create new workbook, append new sheet to existing workbook

                    Try
                        ' With the first argument omitted, GetObject attaches to an Excel instance
                        ' that is already running. If none is running it throws, and a new
                        ' instance is started instead.
                        obj = GetObject(, "Excel.Application")
                        obj.Visible = True
                    Catch ex As Exception
                        Try
                            obj = CreateObject("Excel.Application")
                            obj.Visible = True
                        Catch ex2 As Exception

                            MessageBox.Show("Excel could not be started.", "NorlaTo", MessageBoxButtons.OK)
                            System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo
                            Exit Sub

                        End Try

                    End Try

                    ' The sheet is added to the active workbook. If that fails, as with a freshly
                    ' started instance that has no workbook, a workbook is created first and the
                    ' sheet is added to it.
                    Try
                        obj.Sheets.Add()
                    Catch ex3 As Exception
                        obj.Workbooks.Add()
                        obj.Sheets.Add()
                    End Try


                Else

                    'Cancel is pressed

                    System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo
                    Exit Sub

                End If

                ' Widths set here are later overridden by the AutoFit on the whole block.
                obj.Columns("A:B").ColumnWidth = 12

                ' The border calls below act on the Selection, so the full table range including
                ' the header row has to be selected first.
                obj.Range(strCellRange1).Select

                ' The object is late-bound, so no Excel enumeration types are available. The
                ' border, color and alignment arguments are therefore passed as plain numbers held
                ' in these locals, named for the role each plays in the calls below.
                Dim intLx As Short = 1
                Dim intThin As Short = 4
                Dim intEdgeBottom As Short = 7
                Dim intEdgeTop As Short = 8
                Dim intEdgeLeft As Short = 9
                Dim intEdgeRight As Short = 10
                Dim intInsideVertical As Short = 11
                Dim intInsideHorizontal As Short = 12
                Dim intColorBlack As Short = -4105
                Dim intCentered As Short = -4108
                Dim intWeightThin As Short = -4138

                ' The four outer edges of the block get weight intThin. The inside lines further
                ' down get intWeightThin.
                With obj.Selection.Borders(intEdgeBottom)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeTop)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeLeft)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeRight)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeBottom)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeTop)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeLeft)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intEdgeRight)
                    .LineStyle = intLx
                    .Weight = intThin
                    .ColorIndex = intColorBlack
                End With

                ' The inside vertical and horizontal borders draw the grid between the cells of
                ' the selected block.
                With obj.Selection.Borders(intInsideVertical)
                    .LineStyle = intLx
                    .Weight = intWeightThin
                    .ColorIndex = intColorBlack
                End With

                With obj.Selection.Borders(intInsideHorizontal)
                    .LineStyle = intLx
                    .Weight = intWeightThin
                    .ColorIndex = intColorBlack
                End With

                ' Only the header row is bolded and centered.
                obj.Range("A1:D1").Select
                With obj.Selection
                    .Font.FontStyle = "Bold"
                    .HorizontalAlignment = intCentered
                End With

                ' Bounds (53, 3) give 54 rows by 4 columns. Rows 0 to 52 receive data, and the
                ' written range "a2:d54" has 53 rows.
                Dim myExcelArray(arrData.Length / 4, 3) As Object
                For I = 0 To ((arrData.Length - 5) / 4)
                    myExcelArray(I, 0) = arrData((I * 4) + 0)
                    myExcelArray(I, 1) = arrData((I * 4) + 1)
                    myExcelArray(I, 2) = arrData((I * 4) + 2)
                    myExcelArray(I, 3) = arrData((I * 4) + 3)
                Next

                obj.Range(strCellRange2).Value = myExcelArray

                obj.Selection.NumberFormat = "0.0000"

                ' The header labels go into row 1, which the data assignment above left untouched.
                obj.Range("A1").Value = "TERM"
                obj.Range("B1").Value = "SYMBOL"
                obj.Range("C1").Value = "PINION"
                obj.Range("D1").Value = "GEAR"

                ' AutoFit runs after both the data and the headers are in place, so the column
                ' widths fit the longest entry of each column.
                obj.Range(strCellRange1).Select
                obj.Selection.Columns.AutoFit
                obj.Range("a1:a1").Select
                obj.Visible = True
                ' Releases this code's reference. The workbook stays open and visible to the user.
                obj = Nothing

                System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo

            End If


        ElseIf FileType = DataFileType.Text Then

            '" Prepare text file "
            'Fill ColArray
            Dim ColArray As Short() = New Short(3) {}
            ' Starting minimum widths for the four columns, before they grow to the widest entry
            ' found in each.
            ColArray(0) = 6
            ColArray(1) = 5
            ColArray(2) = 4
            ColArray(3) = 4

            For I = 0 To ((arrData.Length - 5) / 4)
                ' Null slots are skipped. The pinion width counts the "~" marker character, so
                ' marked values slightly overstate their printed width.
                If arrData((I * 4) + 0) IsNot Nothing Then If ColArray(0) < arrData((I * 4) + 0).ToString.Length Then ColArray(0) = arrData((I * 4) + 0).ToString.Length
                If arrData((I * 4) + 1) IsNot Nothing Then If ColArray(1) < arrData((I * 4) + 1).ToString.Length Then ColArray(1) = arrData((I * 4) + 1).ToString.Length
                If arrData((I * 4) + 2) IsNot Nothing Then If ColArray(2) < arrData((I * 4) + 2).ToString.Length Then ColArray(2) = arrData((I * 4) + 2).ToString.Length
                If arrData((I * 4) + 3) IsNot Nothing Then If ColArray(3) < arrData((I * 4) + 3).ToString.Length Then ColArray(3) = arrData((I * 4) + 3).ToString.Length
            Next

            ' The pinion and gear columns share one width, the wider of their widest entries. A
            ' widest pinion entry of 9 and gear entry of 6 give 9 for both.
            ColArray(2) = Math.Max(ColArray(2), ColArray(3))
            ColArray(3) = ColArray(2)

            ' Adds two characters of padding to each column.
            ColArray(0) += 2
            ColArray(1) += 2
            ColArray(2) += 2
            ColArray(3) += 2

            ' The file goes to the user's Documents folder under the fixed base name.
            ' OpenMode.Output replaces any earlier file of that name.
            Dim strFileName As String = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strActiveCell & ".txt")

            ' FreeFile returns a file number not currently in use, for the Print and PrintLine
            ' calls that follow.
            Dim intFN As Short = FreeFile()
            FileOpen(intFN, strFileName, OpenMode.Output)
            PrintLine(1, "                        BENDING STRENGTH AND PITTING RESISTANCE")
            PrintLine(intFN)
            PrintLine(intFN, "Name: " & strActiveCell)
            PrintLine(intFN, "Date: " & DateTime.Now.ToLongDateString)
            PrintLine(intFN, "Time: " & DateTime.Now.ToLongTimeString)
            PrintLine(intFN)

            Dim strTemp As String = ""
            Dim strTemp2 As String = ""
            ' Each row is "|" + col0 + "|" + col1 + "|" + col2 + "|" + col3 + "|". The dash line
            ' between the outer bars therefore needs the four widths plus the three inner bars.
            ' For example, widths 40, 8, 12 and 12 give 75 dashes.
            Dim intWidth As Short = (ColArray(0) + ColArray(1) + ColArray(2) + ColArray(3)) + 3

            For I = 1 To intWidth
                strTemp2 = strTemp2 & "-"
            Next

            'Top Border
            PrintLine(intFN, "|" & strTemp2 & "|")

            'Heading
            Print(intFN, "|TERM" & Space(ColArray(0) - Len("TERM")))
            ' Each heading cell is a bar followed by its label padded with spaces to the column
            ' width. Only the last cell closes with "|".
            Print(intFN, "|SYMBOL" & Space(ColArray(1) - Len("SYMBOL")))
            Print(intFN, "|PINION" & Space(ColArray(2) - Len("PINION")))
            PrintLine(intFN, "|GEAR" & Space(ColArray(3) - Len("GEAR")) & "|")

            'Under Heading
            PrintLine(intFN, "|" & strTemp2 & "|")

            'Print data
            Dim strTemp3 As String

            For I = 0 To ((arrData.Length - 5) / 4)

                ' Assigning the object slot to a String converts the value implicitly. Len then
                ' measures that text to pad the column.
                strTemp = arrData((I * 4) + 0)
                Print(intFN, "|" & strTemp & Space(ColArray(0) - Len(strTemp)))

                strTemp = arrData((I * 4) + 1)
                Print(intFN, "|" & strTemp & Space(ColArray(1) - Len(strTemp)))

                strTemp = arrData((I * 4) + 2)

                ' A "~" value spans the pinion and gear columns plus the bar between them. It is
                ' centered there, and underscores are shown as spaces.
                If Microsoft.VisualBasic.Strings.Left(strTemp, 1) = "~" Then

                    strTemp3 = Replace(Replace(strTemp, "~", ""), "_", " ")
                    ' Worked example: with both widths at 12 and the value "1.234", (24 - 5) / 2 =
                    ' 9.5, which rounds to 10 when stored in the Short. The line after then pads
                    ' 24 - 10 - 5 + 1 = 10 spaces. That fills 25 characters, the two columns plus
                    ' the dropped middle bar.
                    Dim intSpaceNeeded As Short = (((ColArray(2) + ColArray(3)) - strTemp3.Length) / 2)
                    Print(intFN, "|" & Space(intSpaceNeeded) & strTemp3)
                    PrintLine(intFN, Space((ColArray(2) + ColArray(3)) - intSpaceNeeded - strTemp3.Length + 1) & "|")

                Else

                    ' Replacing "_" with " " keeps the length unchanged, so padding with the
                    ' original Len still lines up.
                    Print(intFN, "|" & Replace(strTemp, "_", " ") & Space(ColArray(2) - Len(strTemp)))
                    strTemp = arrData((I * 4) + 3)
                    PrintLine(intFN, "|" & strTemp & Space(ColArray(3) - Len(strTemp)) & "|")

                End If

            Next

            ' The bottom border repeats the dash line, and FileClose then flushes the file so
            ' Notepad sees the complete report.
            PrintLine(intFN, "|" & strTemp2 & "|")
            FileClose(intFN)
            Dim myCommand As String

            myCommand = "notepad.exe " & Chr(34) & strFileName & Chr(34)
            Dim myProcess As Double
            Try
                ' Window style 1 opens Notepad normally with focus, and passing False means this
                ' call does not wait for it. Any failure to launch is ignored and the file stays
                ' in place.
                myProcess = Shell(myCommand, 1, False)
            Catch ex As Exception
            End Try
            System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo

        ElseIf FileType = DataFileType.CSV Then


            'Write to .CSV file
            Dim strCSVFilePath As String
            Dim strCSVTemp As String = ""
            ' The CSV uses the same folder and base name as the text report, with a .csv
            ' extension, and replaces any earlier file.
            strCSVFilePath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & strActiveCell & ".csv"

            ' This branch writes through fixed file number 1 instead of a number from FreeFile.
            FileOpen(1, strCSVFilePath, OpenMode.Output)
            PrintLine(1, "BENDING STRENGTH AND PITTING RESISTANCE")
            PrintLine(1, "Name: " & strActiveCell)
            ' Unlike the text report, the CSV header also records the pinion object's strPath.
            PrintLine(1, "Path: " & objSpurPinion.strPath)
            PrintLine(1, "Date: " & DateTime.Now.ToLongDateString)
            PrintLine(1, "Time: " & DateTime.Now.ToLongTimeString)
            PrintLine(1)

            Dim strCSVDQ As String = """"
            ' The column headings are quoted to match the data rows that follow.
            PrintLine(1, strCSVDQ & "TERM" & strCSVDQ & "," & strCSVDQ & "SYMBOL" & strCSVDQ & "," & strCSVDQ & "PINION" & strCSVDQ & "," & strCSVDQ & "GEAR" & strCSVDQ)

            For I = 0 To ((arrData.Length - 5) / 4)

                strCSVTemp = arrData((I * 4) + 0)
                ' The term is quoted, but the symbol on the next write is not.
                Print(1, strCSVDQ & strCSVTemp & strCSVDQ & ",")

                strCSVTemp = arrData((I * 4) + 1)
                Print(1, strCSVTemp & ",")

                strCSVTemp = arrData((I * 4) + 2)

                ' For a "~" value the marker is removed and the same text is written into both the
                ' pinion and gear fields. Underscores are kept as they are here, unlike in the
                ' text report.
                If Microsoft.VisualBasic.Strings.Left(strCSVTemp, 1) = "~" Then

                    strCSVTemp = Replace(strCSVTemp, "~", "")

                    Print(1, strCSVDQ & strCSVTemp & strCSVDQ & ",")
                    PrintLine(1, strCSVDQ & strCSVTemp & strCSVDQ)

                Else

                    ' Ordinary rows write the pinion and gear values as separate quoted fields,
                    ' and PrintLine ends the record.
                    Print(1, strCSVDQ & strCSVTemp & strCSVDQ & ",")
                    strCSVTemp = arrData((I * 4) + 3)
                    PrintLine(1, strCSVDQ & strCSVTemp & strCSVDQ)

                End If

            Next

            FileClose(1)

            Dim strCSVcommand As String
            ' The CSV file is opened in Notepad in the same way as the text report, with launch
            ' failures ignored.
            strCSVcommand = "notepad.exe " & Chr(34) & strCSVFilePath & Chr(34)
            Dim strCSVProcess As Double
            Try
                strCSVProcess = Shell(strCSVcommand, 1, False)
            Catch ex As Exception
            End Try
            System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo

        Else

            ' A FileType with no branch produces no output and only restores the culture.
            System.Threading.Thread.CurrentThread.CurrentCulture = myCultureInfo

        End If


    End Sub

#End Region

End Class
