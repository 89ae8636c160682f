' Lets the user build a patient's symptom list from database rubrics in Greek or English, then run
' an analysis that tabulates every remedy found for those symptoms with its grade per symptom, a
' grade total and a count of covered symptoms. The flow is: Load fills the rubric list and builds
' the grid columns; the symptom buttons edit the patient list; the analysis button clears the grid
' and calls FillTable once per symptom; FillTable uses RdMedicine to load that symptom's remedies
' into a buffer list; the rows are then sorted by total. Remedies marked in the grid can be copied
' into a prescription list. The patient lists are mirrored in the shared W_LstSymptms and
' W_LstPrescription lists, and the last remedy the user picked is held in the shared W_Rmdy.
Imports System.Drawing.Drawing2D
Imports System.Data
Imports System.Windows.Forms
Imports System.Security
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Resources
Imports System.Threading


''' <summary>
''' The handlers that add, remove or rename patient items make the same change to the mirrored W_
''' list at the same index, so each form list and its shared counterpart keep the same items in the
''' same order.
''' </summary>
Public Class FrmLiteRepertory
    Dim Lang As Integer
    Dim Action As String
    Dim CurIdx As TblsIndx
    Dim Index As Integer
    ''' <summary>
    ''' Row index that the keyboard handler marks or unmarks. Cell clicks, double-clicks and the Up,
    ''' Down and Enter keys update it.
    ''' </summary>
    Dim DGVIdx As Integer
    Dim GrphSize As Single
    Dim HiLiteBrush As New SolidBrush(Color.FromKnownColor(KnownColor.Control))

    ''' <summary>
    ''' Buffer that RdMedicine fills with one "grade&gt;name" string per database row. FillTable
    ''' reads it right after calling RdMedicine, so its contents belong to the most recent rubric
    ''' looked up.
    ''' </summary>
    Dim LstRemedy As New ListBox
    ''' <summary>
    ''' Supplies the localized message texts, including the "Organismos00" title used by every
    ''' message box on this form.
    ''' </summary>
    Dim RM As New System.Resources.ResourceManager("OrganonAnalysis_Lite_jalrolia.Resources", GetType(FrmLiteRepertory).Assembly)


    ''' <summary>
    ''' Runs on every close path, including BtnExit's Me.Close, so the shared W_ORGANISNOS value
    ''' goes back to 0 however the form ends.
    ''' </summary>
    Private Sub FrmLiteRepertory_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        W_ORGANISNOS = 0
    End Sub
    ''' <summary>
    ''' The language boxes must be set before RdRubrics runs, because RdRubrics picks the Greek or
    ''' English name column from ChkBxGrk. Init_Pinakas must run before any handler reads grid cells
    ''' by column name.
    ''' </summary>
    Private Sub FrmLiteRepertory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' W_AppLang 1 selects Greek; any other value selects English, so exactly one of the two
        ' boxes starts checked.
        If W_AppLang = 1 Then
            ChkBxGrk.Checked = True
            ChkBxEng.Checked = False
            ToolTip1.ToolTipTitle = "Ρεπερτόριο"
        Else
            ChkBxGrk.Checked = False
            ChkBxEng.Checked = True
            ToolTip1.ToolTipTitle = "Repertory"
        End If


        ' W_Lang comes from the box just set, so it is 1 exactly when W_AppLang is 1 and 2
        ' otherwise.
        If ChkBxGrk.Checked Then
            W_Lang = 1
        Else
            W_Lang = 2
        End If

        ' Centers the form in the work area, which excludes the taskbar. Example: a work area 1366
        ' wide starting at 0 and a form 800 wide give X = (1366 - 800) / 2 = 283. VB's "/" divides
        ' as floating point and the result is rounded on conversion to Integer, so an odd
        ' difference such as 565 gives 282.5, which rounds to the even 282.
        Dim ScreenSize As Rectangle = SystemInformation.WorkingArea
        Dim X As Integer = ScreenSize.Left + (ScreenSize.Width - Width) / 2
        Dim Y As Integer = ScreenSize.Top + (ScreenSize.Height - Height) / 2
        Me.Location = New Point(X, Y)

        Me.MaximizeBox = False

        ' The form's own window handle is passed. Together with the fixed single border and no
        ' maximize box, the user cannot resize or maximize the form.
        DisableCloseButton(Me.Handle)
        Me.MaximizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle


        ' Empties the shared lists so each new opening starts with no symptoms and no prescription
        ' in the shared state.
        W_LstSymptms.Items.Clear()
        W_LstPrescription.Items.Clear()

        ' Fills the rubric list first, then creates the analysis columns. Init_Pinakas adds the
        ' columns, so it runs once, here, for each new form instance.
        RdRubrics()
        Init_Pinakas()

    End Sub


    ''' <summary>
    ''' Merges one symptom's remedies into the grid and then recomputes the totals for every row.
    ''' Symptom is the 1-based symptom number and selects column Symp_n. Calls from BtnAnalysi
    ''' accumulate: rows found for earlier symptoms keep their grades, and a remedy new to the grid
    ''' gets a new row.
    ''' </summary>
    Function FillTable(ByVal Medicin As String, ByVal Symptom As Integer) As Integer

        Dim rate, cover As Integer

        ' In VB a Nothing string compares equal to "", so both a Nothing and an empty name skip
        ' the lookup, as does "N/A". The totals below are still recomputed in that case.
        If Medicin <> Nothing And Medicin <> "N/A" Then
            RdMedicine(Medicin)

            Dim str As String
            Dim tmparray() As String
            Dim RemedyName As String
            Dim Grade, eloop As Integer
            Dim found As Boolean = False

            ' Each buffered entry must hold a grade, then ">", then the name. Example: "2 >Abc"
            ' splits into "2 " and "Abc", and CInt of the trimmed "2" gives Grade 2. The name part
            ' is not trimmed, so it must match the grid text exactly.
            For m = 0 To LstRemedy.Items.Count - 1
                str = LstRemedy.Items.Item(m)
                tmparray = str.Split(">")
                Grade = CInt(tmparray(0).Trim)
                RemedyName = tmparray(1)

                ' Linear search of the existing rows by remedy name. Because rows are found by
                ' name and not by position, a user sort of the grid between calls does not
                ' misplace grades.
                eloop = DGV1.Rows.Count - 1
                found = False
                For j = 0 To eloop
                    If DGV1.Rows.Item(j).Cells("Holography").Value = RemedyName Then
                        found = True
                        ' Symptom n writes column Symp_n. A number outside 1 to 30 matches no
                        ' Case, so no grade is stored. When the LIKE lookup returns the same
                        ' remedy twice for one symptom, the later entry overwrites the earlier
                        ' grade in the same cell.
                        Select Case Symptom
                            Case 1
                                DGV1.Rows.Item(j).Cells("Symp_1").Value = Grade
                                DGV1.Rows(j).Cells("Symp_1").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 2
                                DGV1.Rows.Item(j).Cells("Symp_2").Value = Grade
                                DGV1.Rows(j).Cells("Symp_2").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 3
                                DGV1.Rows.Item(j).Cells("Symp_3").Value = Grade
                                DGV1.Rows(j).Cells("Symp_3").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 4
                                DGV1.Rows.Item(j).Cells("Symp_4").Value = Grade
                                DGV1.Rows(j).Cells("Symp_4").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 5
                                DGV1.Rows.Item(j).Cells("Symp_5").Value = Grade
                                DGV1.Rows(j).Cells("Symp_5").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 6
                                DGV1.Rows.Item(j).Cells("Symp_6").Value = Grade
                                DGV1.Rows(j).Cells("Symp_6").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 7
                                DGV1.Rows.Item(j).Cells("Symp_7").Value = Grade
                                DGV1.Rows(j).Cells("Symp_7").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 8
                                DGV1.Rows.Item(j).Cells("Symp_8").Value = Grade
                                DGV1.Rows(j).Cells("Symp_8").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 9
                                DGV1.Rows.Item(j).Cells("Symp_9").Value = Grade
                                DGV1.Rows(j).Cells("Symp_9").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 10
                                DGV1.Rows.Item(j).Cells("Symp_10").Value = Grade
                                DGV1.Rows(j).Cells("Symp_10").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 11
                                DGV1.Rows.Item(j).Cells("Symp_11").Value = Grade
                                DGV1.Rows(j).Cells("Symp_11").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 12
                                DGV1.Rows.Item(j).Cells("Symp_12").Value = Grade
                                DGV1.Rows(j).Cells("Symp_12").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 13
                                DGV1.Rows.Item(j).Cells("Symp_13").Value = Grade
                                DGV1.Rows(j).Cells("Symp_13").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 14
                                DGV1.Rows.Item(j).Cells("Symp_14").Value = Grade
                                DGV1.Rows(j).Cells("Symp_14").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 15
                                DGV1.Rows.Item(j).Cells("Symp_15").Value = Grade
                                DGV1.Rows(j).Cells("Symp_15").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 16
                                DGV1.Rows.Item(j).Cells("Symp_16").Value = Grade
                                DGV1.Rows(j).Cells("Symp_16").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 17
                                DGV1.Rows.Item(j).Cells("Symp_17").Value = Grade
                                DGV1.Rows(j).Cells("Symp_17").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 18
                                DGV1.Rows.Item(j).Cells("Symp_18").Value = Grade
                                DGV1.Rows(j).Cells("Symp_18").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 19
                                DGV1.Rows.Item(j).Cells("Symp_19").Value = Grade
                                DGV1.Rows(j).Cells("Symp_19").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 20
                                DGV1.Rows.Item(j).Cells("Symp_20").Value = Grade
                                DGV1.Rows(j).Cells("Symp_20").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 21
                                DGV1.Rows.Item(j).Cells("Symp_21").Value = Grade
                                DGV1.Rows(j).Cells("Symp_21").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 22
                                DGV1.Rows.Item(j).Cells("Symp_22").Value = Grade
                                DGV1.Rows(j).Cells("Symp_22").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 23
                                DGV1.Rows.Item(j).Cells("Symp_23").Value = Grade
                                DGV1.Rows(j).Cells("Symp_23").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 24
                                DGV1.Rows.Item(j).Cells("Symp_24").Value = Grade
                                DGV1.Rows(j).Cells("Symp_24").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 25
                                DGV1.Rows.Item(j).Cells("Symp_25").Value = Grade
                                DGV1.Rows(j).Cells("Symp_25").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 26
                                DGV1.Rows.Item(j).Cells("Symp_26").Value = Grade
                                DGV1.Rows(j).Cells("Symp_26").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 27
                                DGV1.Rows.Item(j).Cells("Symp_27").Value = Grade
                                DGV1.Rows(j).Cells("Symp_27").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 28
                                DGV1.Rows.Item(j).Cells("Symp_28").Value = Grade
                                DGV1.Rows(j).Cells("Symp_28").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 29
                                DGV1.Rows.Item(j).Cells("Symp_29").Value = Grade
                                DGV1.Rows(j).Cells("Symp_29").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                            Case 30
                                DGV1.Rows.Item(j).Cells("Symp_30").Value = Grade
                                DGV1.Rows(j).Cells("Symp_30").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        End Select
                        Exit For
                    End If
                Next j

                ' eloop held the last index, so after the increment it equals the old row count,
                ' which is the index of the row being added. Example: a grid with 4 rows gets the
                ' new row at index 4, and its aa value is 5, a 1-based position in insertion
                ' order.
                If Not found Then
                    eloop = eloop + 1
                    DGV1.Rows.Add()
                    DGV1.Rows.Item(eloop).Cells("aa").Value = eloop + 1
                    DGV1.Rows(eloop).Cells("aa").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    DGV1.Rows.Item(eloop).Cells("Holography").Value = RemedyName

                    Select Case Symptom
                        Case 1
                            DGV1.Rows.Item(eloop).Cells("Symp_1").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_1").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 2
                            DGV1.Rows.Item(eloop).Cells("Symp_2").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_2").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 3
                            DGV1.Rows.Item(eloop).Cells("Symp_3").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_3").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 4
                            DGV1.Rows.Item(eloop).Cells("Symp_4").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_4").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 5
                            DGV1.Rows.Item(eloop).Cells("Symp_5").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_5").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 6
                            DGV1.Rows.Item(eloop).Cells("Symp_6").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_6").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 7
                            DGV1.Rows.Item(eloop).Cells("Symp_7").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_7").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 8
                            DGV1.Rows.Item(eloop).Cells("Symp_8").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_8").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 9
                            DGV1.Rows.Item(eloop).Cells("Symp_9").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_9").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 10
                            DGV1.Rows.Item(eloop).Cells("Symp_10").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_10").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 11
                            DGV1.Rows.Item(eloop).Cells("Symp_11").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_11").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 12
                            DGV1.Rows.Item(eloop).Cells("Symp_12").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_12").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 13
                            DGV1.Rows.Item(eloop).Cells("Symp_13").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_13").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 14
                            DGV1.Rows.Item(eloop).Cells("Symp_14").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_14").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 15
                            DGV1.Rows.Item(eloop).Cells("Symp_15").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_15").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 16
                            DGV1.Rows.Item(eloop).Cells("Symp_16").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_16").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 17
                            DGV1.Rows.Item(eloop).Cells("Symp_17").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_17").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 18
                            DGV1.Rows.Item(eloop).Cells("Symp_18").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_18").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 19
                            DGV1.Rows.Item(eloop).Cells("Symp_19").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_19").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 20
                            DGV1.Rows.Item(eloop).Cells("Symp_20").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_20").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 21
                            DGV1.Rows.Item(eloop).Cells("Symp_21").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_21").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 22
                            DGV1.Rows.Item(eloop).Cells("Symp_22").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_22").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 23
                            DGV1.Rows.Item(eloop).Cells("Symp_23").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_23").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 24
                            DGV1.Rows.Item(eloop).Cells("Symp_24").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_24").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 25
                            DGV1.Rows.Item(eloop).Cells("Symp_25").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_25").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 26
                            DGV1.Rows.Item(eloop).Cells("Symp_26").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_26").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 27
                            DGV1.Rows.Item(eloop).Cells("Symp_27").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_27").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 28
                            DGV1.Rows.Item(eloop).Cells("Symp_28").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_28").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 29
                            DGV1.Rows.Item(eloop).Cells("Symp_29").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_29").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                        Case 30
                            DGV1.Rows.Item(eloop).Cells("Symp_30").Value = Grade
                            DGV1.Rows(eloop).Cells("Symp_30").Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End Select
                End If
            Next m
        End If

        ' Shows how many distinct remedies the grid holds so far.
        TxtAnalCnt.Text = DGV1.Rows.Count
        Dim i As Integer

        ' Every row is recomputed, not only rows touched by this call, so after the last FillTable
        ' call each row's total and cover reflect all symptoms.
        If DGV1.Rows.Count > 0 Then
            For i = 0 To DGV1.Rows.Count - 1
                rate = 0
                cover = 0

                ' A cell never written holds Nothing. In this late-bound comparison Nothing counts
                ' as 0, so blank cells add neither to the total nor to the count.
                If DGV1.Rows.Item(i).Cells("Symp_1").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_1").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_2").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_2").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_3").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_3").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_4").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_4").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_5").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_5").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_6").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_6").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_7").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_7").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_8").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_8").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_9").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_9").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_10").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_10").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_11").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_11").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_12").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_12").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_13").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_13").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_14").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_14").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_15").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_15").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_16").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_16").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_17").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_17").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_18").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_18").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_19").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_19").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_20").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_20").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_21").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_21").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_22").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_22").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_23").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_23").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_24").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_24").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_25").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_25").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_26").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_26").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_27").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_27").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_28").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_28").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_29").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_29").Value
                    cover = cover + 1
                End If
                If DGV1.Rows.Item(i).Cells("Symp_30").Value > 0 Then
                    rate = rate + DGV1.Rows.Item(i).Cells("Symp_30").Value
                    cover = cover + 1
                End If

                ' Example: a row with 3 in Symp_1, 1 in Symp_4 and blanks elsewhere gets rate 4
                ' and cover 2. The values are stored as Integer, which the later sort on rate
                ' relies on.
                DGV1.Rows.Item(i).Cells("rate").Value = rate
                DGV1.Rows(i).Cells("rate").Style.Alignment = DataGridViewContentAlignment.MiddleRight

                DGV1.Rows.Item(i).Cells("cover").Value = cover
                DGV1.Rows(i).Cells("cover").Style.Alignment = DataGridViewContentAlignment.MiddleRight

            Next
        End If

        ' Returns the cover of the last row processed, or 0 for an empty grid. BtnAnalysi ignores
        ' this value.
        Return cover

    End Function

    ''' <summary>
    ''' Waits DelayInSeconds while keeping the window responsive. DoEvents lets queued UI events,
    ''' including clicks on this form, run during the wait, and the 50 ms sleep limits CPU use
    ''' between checks.
    ''' </summary>
    Public Sub Delay(ByVal DelayInSeconds As Integer)
        Dim start As DateTime = DateTime.Now.AddSeconds(DelayInSeconds)
        Dim diff As TimeSpan
        ' The loop body runs at least once, so a delay of zero or less still returns only after
        ' one 50 ms pass.
        Do
            diff = start.Subtract(DateTime.Now)
            Application.DoEvents()
            Thread.Sleep(50)
        Loop Until diff.TotalSeconds <= 0
    End Sub
    ''' <summary>
    ''' Reloads the rubric list in the language of ChkBxGrk. It returns True even when the query
    ''' fails, so callers cannot use the result to detect an error.
    ''' </summary>
    Public Function RdRubrics() As Boolean
        Dim Cnn = New SQLite.SQLiteConnection()
        Dim Cmd As New SQLite.SQLiteCommand
        Dim i As Integer = 0

        Dim Read As SQLite.SQLiteDataReader

        Dim SqlStmt As String = ""
        Dim Loadtxt As String
        AllSymptms.Items.Clear()

        ' DISTINCT is needed because the table holds one row per rubric and remedy pair, so a
        ' rubric name repeats once for each of its remedies.
        If ChkBxGrk.Checked Then
            SqlStmt = "SELECT DISTINCT Name_Gr FROM Dis_Remedy ORDER BY Name_Gr"
        Else
            SqlStmt = "SELECT DISTINCT Name_En FROM Dis_Remedy ORDER BY Name_En"
        End If
        Try
            ' StdDirSqlite is used as the full connection string, not as a folder path.
            Cnn.ConnectionString = StdDirSqlite
            Cnn.Open()
            Cmd.Connection = Cnn
            Cmd.CommandText = SqlStmt
            Read = Cmd.ExecuteReader

            While Read.Read = True
                If ChkBxGrk.Checked Then
                    Loadtxt = CheckDBNull(Read("Name_Gr"), enumObjectType.StrType)
                Else
                    Loadtxt = CheckDBNull(Read("Name_En"), enumObjectType.StrType)
                End If
                AllSymptms.Items.Add(Loadtxt)
                ' When W_Status is 100, the list stops after its first 5 rubrics in sort order.
                If W_Status = 100 Then If AllSymptms.Items.Count >= 5 Then Exit While
            End While
            Cnn.Close()

        Catch ex As Exception
            ' Reports the VB error number and text, closes the connection and continues. On
            ' failure the rubric list keeps whatever rows were read before the error.
            MessageBox.Show(Err.Number.ToString & "  " & Err.Description, RM.GetString("Organismos00"))
            Cnn.Close()
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Fills LstRemedy with the Remedy values of every row whose rubric name, in the chosen
    ''' language, contains the given text. FillTable depends on the "grade&gt;name" form of those
    ''' values.
    ''' </summary>
    Public Function RdMedicine(ByVal Rubric As String) As Boolean
        Dim Cnn = New SQLite.SQLiteConnection()
        Dim Cmd As New SQLite.SQLiteCommand
        Dim i As Integer = 0
        Dim Read As SQLite.SQLiteDataReader

        Dim SqlStmt As String = ""
        Dim Loadtxt As String

        LstRemedy.Items.Clear()

        If ChkBxGrk.Checked Then
            ' The descending sort is on the whole Remedy string, so it orders by the grade text
            ' before the ">" and then by name.
            SqlStmt = "SELECT Remedy FROM Dis_Remedy WHERE Name_Gr LIKE @Rubric ORDER BY Remedy DESC"
        Else
            SqlStmt = "SELECT Remedy FROM Dis_Remedy WHERE Name_En LIKE @Rubric ORDER BY Remedy DESC"
        End If
        Try
            Cnn.ConnectionString = StdDirSqlite
            Cnn.Open()
            Cmd.Connection = Cnn
            Cmd.CommandText = SqlStmt
            ' The rubric is bound as a parameter, so quotes in a name do not break the statement.
            ' The % on both sides makes this a substring match, and SQLite's LIKE ignores case for
            ' ASCII letters, so a short rubric can also pull in rows of longer rubrics that
            ' contain it. A Nothing rubric becomes "%%" and matches every non-null name.
            Cmd.Parameters.AddWithValue("@Rubric", "%" & Rubric & "%")
            Read = Cmd.ExecuteReader

            While Read.Read = True
                Loadtxt = CheckDBNull(Read("Remedy"), enumObjectType.StrType)
                LstRemedy.Items.Add(Loadtxt)
            End While
            Cnn.Close()

        Catch ex As Exception
            MessageBox.Show(Err.Number.ToString & "  " & Err.Description, RM.GetString("Organismos00"))
            Cnn.Close()
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Creates the grid columns once. FillTable, the button handlers and the key handler find cells
    ''' by these column names, so a renamed column must be renamed everywhere it is read.
    ''' </summary>
    Private Sub Init_Pinakas()

        ' Marker column: "*" means the remedy is chosen for the prescription list. Double-click
        ' and the keypad + and - keys set or clear the marker, and BtnAddDrug reads it.
        DGV1.Columns.Add("edit", "*")
        DGV1.Columns("edit").Width = 20
        DGV1.Columns("edit").ReadOnly = True
        DGV1.Columns("edit").SortMode = DataGridViewColumnSortMode.NotSortable
        DGV1.Columns("edit").Frozen = True

        ' The three hidden columns are not written anywhere on this form.
        DGV1.Columns.Add("abbrev", " ")
        DGV1.Columns("abbrev").Width = 25
        DGV1.Columns("abbrev").ReadOnly = True
        DGV1.Columns("abbrev").Visible = False
        DGV1.Columns("abbrev").SortMode = DataGridViewColumnSortMode.NotSortable

        DGV1.Columns.Add("oikos_id", " ")
        DGV1.Columns("oikos_id").Width = 25
        DGV1.Columns("oikos_id").ReadOnly = True
        DGV1.Columns("oikos_id").Visible = False
        DGV1.Columns("oikos_id").SortMode = DataGridViewColumnSortMode.NotSortable

        DGV1.Columns.Add("writer_id", " ")
        DGV1.Columns("writer_id").Width = 25
        DGV1.Columns("writer_id").ReadOnly = True
        DGV1.Columns("writer_id").Visible = False
        DGV1.Columns("writer_id").Resizable = DataGridViewTriState.True
        DGV1.Columns("writer_id").SortMode = DataGridViewColumnSortMode.NotSortable

        ' Hidden 1-based insertion number set by FillTable. It keeps its value after the rows are
        ' sorted, so it no longer matches the row position.
        DGV1.Columns.Add("aa", "α/α")
        DGV1.Columns("aa").Width = 30
        DGV1.Columns("aa").ReadOnly = True
        DGV1.Columns("aa").Frozen = True
        DGV1.Columns("aa").Visible = False

        ' Only the header text depends on the language, and it is fixed at load. The column name
        ' stays "Holography", so code reading by name works in both languages, and switching the
        ' language box later does not change the headers.
        If W_AppLang = 1 Then
            DGV1.Columns.Add("Holography", " Ονομα ")
        Else
            DGV1.Columns.Add("Holography", " Name ")
        End If
        DGV1.Columns("Holography").Width = 100
        DGV1.Columns("Holography").ReadOnly = True
        DGV1.Columns("Holography").Frozen = True


        If W_AppLang = 1 Then
            DGV1.Columns.Add("rate", " Βαθμός ")
        Else
            DGV1.Columns.Add("rate", " Total ")
        End If
        DGV1.Columns("rate").Width = 30
        DGV1.Columns("rate").ReadOnly = True
        DGV1.Columns("rate").Visible = True
        ' Freezing a column also freezes every column to its left, so the marker, name, total and
        ' cover stay in view while the 30 symptom columns scroll.
        DGV1.Columns("rate").Frozen = True
        DGV1.Columns("rate").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        If W_AppLang = 1 Then
            DGV1.Columns.Add("cover", " Κάλυψη ")
        Else
            DGV1.Columns.Add("cover", " Covered ")
        End If
        DGV1.Columns("cover").Width = 30
        DGV1.Columns("cover").ReadOnly = True
        DGV1.Columns("cover").Frozen = True

        ' Column Symp_n belongs to the patient symptom whose number is n. The header shows that
        ' number, so the user can match a column to the list.
        DGV1.Columns.Add("Symp_1", " -1- ")
        DGV1.Columns("Symp_1").Width = 30
        DGV1.Columns("Symp_1").ReadOnly = True
        DGV1.Columns.Add("Symp_2", " -2- ")
        DGV1.Columns("Symp_2").Width = 30
        DGV1.Columns("Symp_2").ReadOnly = True
        DGV1.Columns.Add("Symp_3", " -3- ")
        DGV1.Columns("Symp_3").Width = 30
        DGV1.Columns("Symp_3").ReadOnly = True
        DGV1.Columns.Add("Symp_4", "-4-")
        DGV1.Columns("Symp_4").Width = 30
        DGV1.Columns("Symp_4").ReadOnly = True
        DGV1.Columns.Add("Symp_5", "-5-")
        DGV1.Columns("Symp_5").Width = 30
        DGV1.Columns("Symp_5").ReadOnly = True
        DGV1.Columns.Add("Symp_6", " -6- ")
        DGV1.Columns("Symp_6").Width = 30
        DGV1.Columns("Symp_6").ReadOnly = True
        DGV1.Columns.Add("Symp_7", " -7- ")
        DGV1.Columns("Symp_7").Width = 30
        DGV1.Columns("Symp_7").ReadOnly = True
        DGV1.Columns.Add("Symp_8", " -8- ")
        DGV1.Columns("Symp_8").Width = 30
        DGV1.Columns("Symp_8").ReadOnly = True
        DGV1.Columns.Add("Symp_9", "-9-")
        DGV1.Columns("Symp_9").Width = 30
        DGV1.Columns("Symp_9").ReadOnly = True
        DGV1.Columns.Add("Symp_10", "-10-")
        DGV1.Columns("Symp_10").Width = 30
        DGV1.Columns("Symp_10").ReadOnly = True


        DGV1.Columns.Add("Symp_11", " -11- ")
        DGV1.Columns("Symp_11").Width = 30
        DGV1.Columns("Symp_11").ReadOnly = True
        DGV1.Columns.Add("Symp_12", " -12- ")
        DGV1.Columns("Symp_12").Width = 30
        DGV1.Columns("Symp_12").ReadOnly = True
        DGV1.Columns.Add("Symp_13", " -13- ")
        DGV1.Columns("Symp_13").Width = 30
        DGV1.Columns("Symp_13").ReadOnly = True
        DGV1.Columns.Add("Symp_14", "-14-")
        DGV1.Columns("Symp_14").Width = 30
        DGV1.Columns("Symp_14").ReadOnly = True
        DGV1.Columns.Add("Symp_15", "-15-")
        DGV1.Columns("Symp_15").Width = 30
        DGV1.Columns("Symp_15").ReadOnly = True
        DGV1.Columns.Add("Symp_16", "-16-")
        DGV1.Columns("Symp_16").Width = 30
        DGV1.Columns("Symp_16").ReadOnly = True
        DGV1.Columns.Add("Symp_17", " -17- ")
        DGV1.Columns("Symp_17").Width = 30
        DGV1.Columns("Symp_17").ReadOnly = True
        DGV1.Columns.Add("Symp_18", " -18- ")
        DGV1.Columns("Symp_18").Width = 30
        DGV1.Columns("Symp_18").ReadOnly = True
        DGV1.Columns.Add("Symp_19", " -19- ")
        DGV1.Columns("Symp_19").Width = 30
        DGV1.Columns("Symp_19").ReadOnly = True
        DGV1.Columns.Add("Symp_20", "-20-")
        DGV1.Columns("Symp_20").Width = 30
        DGV1.Columns("Symp_20").ReadOnly = True
        DGV1.Columns.Add("Symp_21", "-21-")
        DGV1.Columns("Symp_21").Width = 30
        DGV1.Columns("Symp_21").ReadOnly = True


        DGV1.Columns.Add("Symp_22", " -22- ")
        DGV1.Columns("Symp_22").Width = 30
        DGV1.Columns("Symp_22").ReadOnly = True
        DGV1.Columns.Add("Symp_23", " -23- ")
        DGV1.Columns("Symp_23").Width = 30
        DGV1.Columns("Symp_23").ReadOnly = True
        DGV1.Columns.Add("Symp_24", " -24- ")
        DGV1.Columns("Symp_24").Width = 30
        DGV1.Columns("Symp_24").ReadOnly = True
        DGV1.Columns.Add("Symp_25", "-25-")
        DGV1.Columns("Symp_25").Width = 30
        DGV1.Columns("Symp_25").ReadOnly = True
        DGV1.Columns.Add("Symp_26", "-26-")
        DGV1.Columns("Symp_26").Width = 30
        DGV1.Columns("Symp_26").ReadOnly = True
        DGV1.Columns.Add("Symp_27", "-27-")
        DGV1.Columns("Symp_27").Width = 30
        DGV1.Columns("Symp_27").ReadOnly = True
        DGV1.Columns.Add("Symp_28", " -28- ")
        DGV1.Columns("Symp_28").Width = 30
        DGV1.Columns("Symp_28").ReadOnly = True
        DGV1.Columns.Add("Symp_29", " -29- ")
        DGV1.Columns("Symp_29").Width = 30
        DGV1.Columns("Symp_29").ReadOnly = True
        DGV1.Columns.Add("Symp_30", " -30- ")
        DGV1.Columns("Symp_30").Width = 30
        DGV1.Columns("Symp_30").ReadOnly = True


        DGV1.RowHeadersVisible = False
        ' AllowUserToAddRows must stay False. FillTable treats Rows.Count - 1 as the last real row
        ' and adds new rows there, so an extra new-record row would shift every index.
        DGV1.AllowUserToAddRows = False
        DGV1.AllowUserToDeleteRows = False
        DGV1.AllowUserToResizeColumns = True
        DGV1.AllowUserToResizeRows = True
        DGV1.MultiSelect = False


        ' Columns with no auto-size mode of their own follow this grid setting, so the widths set
        ' above are starting values that the grid then fits to the displayed cells.
        With DGV1
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        End With



    End Sub


    ''' <summary>
    ''' The click has already toggled Checked, so unchecking Greek switches to English and the two
    ''' boxes never end up both checked or both unchecked. The rubrics are then reloaded and the
    ''' patient's symptoms are renamed into the new language.
    ''' </summary>
    Private Sub ChkBxGrk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBxGrk.Click
        If ChkBxGrk.Checked Then
            ChkBxEng.Checked = False
        Else
            ChkBxEng.Checked = True
        End If
        RdRubrics()
        RdSymptoms()
    End Sub
    ''' <summary>
    ''' Mirror of the Greek box handler: whichever box is clicked, the other takes the opposite
    ''' state before the reload.
    ''' </summary>
    Private Sub ChkBxEng_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBxEng.Click

        If ChkBxEng.Checked Then
            ChkBxGrk.Checked = False
        Else
            ChkBxGrk.Checked = True
        End If
        RdRubrics()
        RdSymptoms()
    End Sub

    ''' <summary>
    ''' Renames the patient's symptoms into the language now chosen, in both lists, so that the
    ''' analysis searches the name column that holds them. A name already in that language stays.
    ''' </summary>
    Private Sub RdSymptoms()
        Dim SymptomItem As aaText
        ' The query runs in the direction of the new language. Example: with Greek now checked,
        ' each stored name is looked up in Name_En and its Name_Gr is returned. The command and
        ' its parameter are reused for every item, and both are disposed when the Using block
        ' ends.
        Using Cnn As New SQLite.SQLiteConnection(StdDirSqlite), Cmd As New SQLite.SQLiteCommand(If(ChkBxGrk.Checked, "SELECT Name_Gr FROM Dis_Remedy WHERE Name_En = @Name", "SELECT Name_En FROM Dis_Remedy WHERE Name_Gr = @Name"), Cnn)
            Cnn.Open()
            Dim Name As SQLite.SQLiteParameter = Cmd.Parameters.Add("@Name", DbType.String)
            For i = 0 To LstSymptom2Patient.Items.Count - 1
                SymptomItem = LstSymptom2Patient.Items(i)
                Name.Value = SymptomItem.Name
                ' ExecuteScalar returns the first column of the first matching row, or Nothing
                ' when no row matches. Because a rubric repeats once per remedy, the first row's
                ' translation stands for all of them.
                Dim Other As Object = Cmd.ExecuteScalar()
                If Other IsNot Nothing Then SymptomItem.Name = Other
                ' Writing the item back at the same index in both lists keeps the two lists in
                ' step.
                LstSymptom2Patient.Items(i) = SymptomItem
                W_LstSymptms.Items(i) = SymptomItem
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Previews the remedies for the rubric the user selects into the LstRemedy buffer. FillTable
    ''' reloads that buffer for each symptom, so this preview does not affect the analysis.
    ''' </summary>
    Private Sub AllSymptms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllSymptms.SelectedIndexChanged
        Dim Rubric As String
        Rubric = AllSymptms.SelectedItem
        RdMedicine(Rubric)
    End Sub
    ''' <summary>
    ''' Adds the selected rubric as the next numbered symptom. An already listed rubric, or a list
    ''' already holding 30 symptoms, leaves the list unchanged without a message.
    ''' </summary>
    Private Sub BtnAddSym_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddSym.Click
        Dim exist As Boolean
        Dim SymptomItem As New aaText
        ' Clears the old analysis first, so the grid never shows results that do not match the
        ' symptom list. This happens even when no rubric is selected.
        DGV1.Rows.Clear()

        If AllSymptms.SelectedIndex < 0 Then
            MessageBox.Show(RM.GetString("OrgMb01"), RM.GetString("Organismos00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' This is a substring test, not an equality test. Example: if "Headache, morning" is
        ' already listed, selecting "Headache" counts as existing and is not added.
        For i = 0 To LstSymptom2Patient.Items.Count - 1
            SymptomItem = LstSymptom2Patient.Items(i)
            If SymptomItem.Name.IndexOf(AllSymptms.SelectedItem) > -1 Then
                exist = True
            End If
        Next
        ' The number is 1-based and equals the symptom's column Symp_n in the analysis grid,
        ' so it must stay between 1 and 30: a 31st symptom is not added.
        If exist = False And LstSymptom2Patient.Items.Count < 30 Then
            ' The new number is count + 1. This stays unique only because BtnRmvSym renumbers the
            ' list after each removal.
            SymptomItem.aa = LstSymptom2Patient.Items.Count + 1
            SymptomItem.Name = AllSymptms.SelectedItem
            LstSymptom2Patient.Items.Add(SymptomItem)
            W_LstSymptms.Items.Add(SymptomItem)
        End If
        TxtCntSym.Text = LstSymptom2Patient.Items.Count
    End Sub

    ''' <summary>
    ''' Removes the selected symptom from both lists and renumbers the rest. The grid is cleared
    ''' first, so stale columns do not survive the change.
    ''' </summary>
    Private Sub BtnRmvSym_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRmvSym.Click
        Dim SymptomItem As New aaText
        DGV1.Rows.Clear()
        If LstSymptom2Patient.SelectedIndex < 0 Then
            MessageBox.Show(RM.GetString("OrgMb04"), RM.GetString("Organismos00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Remove finds the first item equal to the selected one, and this is done in both lists so
        ' they stay matched.
        Dim SelItem As Object = LstSymptom2Patient.SelectedItem
        LstSymptom2Patient.Items.Remove(SelItem)
        W_LstSymptms.Items.Remove(SelItem)
        TxtCntSym.Text = LstSymptom2Patient.Items.Count

        ' Renumbers the symptoms 1 to n so they map onto Symp_1 to Symp_n with no gaps. Example:
        ' removing number 2 from 1, 2, 3 leaves 1, 2. Without this step the list would hold 1, 3,
        ' and the next add would reuse 3.
        For i = 0 To LstSymptom2Patient.Items.Count - 1
            SymptomItem = LstSymptom2Patient.Items(i)
            SymptomItem.aa = i + 1
            LstSymptom2Patient.Items(i) = SymptomItem
            W_LstSymptms.Items(i) = SymptomItem
        Next


    End Sub
    ''' <summary>
    ''' Copies every marked grid row's remedy name into the prescription lists. The markers stay
    ''' set, so pressing the button again adds only names not already present.
    ''' </summary>
    Private Sub BtnAddDrug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddDrug.Click
        Dim Found As String
        For i = 0 To DGV1.Rows.Count - 1
            If DGV1.Rows.Item(i).Cells("edit").Value = "*" Then
                Found = DGV1.Rows.Item(i).Cells("Holography").Value
                ' The duplicate check uses only the shared list. This works because this handler
                ' adds to both lists together.
                If Not W_LstPrescription.Items.Contains(Found) Then
                    LstMedicin2Patient.Items.Add(Found)
                    W_LstPrescription.Items.Add(Found)

                End If
            End If
        Next
        TxtCntMed.Text = LstMedicin2Patient.Items.Count
    End Sub

    ''' <summary>
    ''' Removes every copy of the selected remedy from both prescription lists.
    ''' </summary>
    Private Sub BtnRmvMed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRmvMed.Click
        Dim loop1 As Integer
        Dim Holography As String
        If LstMedicin2Patient.SelectedIndex < 0 Then
            MessageBox.Show(RM.GetString("OrgMb04_a"), RM.GetString("Organismos00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Holography = LstMedicin2Patient.SelectedItem

        ' Walking from the end means that RemoveAt shifts only items already visited. Example: in
        ' A, B, A, removing A at index 2 and then at index 0 leaves B, with nothing skipped.
        For loop1 = LstMedicin2Patient.Items.Count - 1 To 0 Step -1
            If LstMedicin2Patient.Items(loop1) = Holography Then

                LstMedicin2Patient.Items.RemoveAt(loop1)
            End If
        Next

        For loop1 = W_LstPrescription.Items.Count - 1 To 0 Step -1
            If W_LstPrescription.Items(loop1) = Holography Then
                W_LstPrescription.Items.RemoveAt(loop1)
            End If
        Next

        TxtCntMed.Text = LstMedicin2Patient.Items.Count
    End Sub
    ''' <summary>
    ''' Runs the analysis. It needs at least one symptom, rebuilds the grid from the symptom list
    ''' and ranks the remedies by their grade total.
    ''' </summary>
    Private Sub BtnAnalysi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnalysi.Click

        Dim rubric As Integer
        Dim SymptomItem As New aaText
        If LstSymptom2Patient.Items.Count < 1 Then
            MessageBox.Show(RM.GetString("OrgMb11"), RM.GetString("Organismos00"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor
        ' FillTable only adds rows and overwrites cells, so without this clear the grades of a
        ' removed or renamed symptom would stay in the grid.
        DGV1.Rows.Clear()
        For rubric = 0 To LstSymptom2Patient.Items.Count - 1
            SymptomItem = LstSymptom2Patient.Items(rubric)
            ' Each symptom's number selects its own column. Example: the third listed symptom
            ' fills Symp_3.
            FillTable(SymptomItem.Name, SymptomItem.aa)
        Next

        ' The rate cells hold Integer values, so the sort is numeric: a total of 12 ranks above 9,
        ' which a text sort would reverse.
        DGV1.Sort(DGV1.Columns("rate"), System.ComponentModel.ListSortDirection.Descending)
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Records the clicked row for the keyboard handler and makes its remedy the current one. A
    ''' RowIndex of -1 is the header row and is ignored.
    ''' </summary>
    Private Sub DGV1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV1.CellClick

        If DGV1.Rows.Count < 1 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        DGVIdx = e.RowIndex

        ' Every row FillTable adds has a name, so Trim always has a string here. W_Rmdy holds
        ' whichever remedy was picked last, from the grid or from the prescription list.
        W_Rmdy = DGV1.Rows.Item(DGVIdx).Cells("Holography").Value
        W_Rmdy = W_Rmdy.Trim

        TxtRmdy.Text = W_Rmdy


    End Sub
    ''' <summary>
    ''' A remedy picked in the prescription list becomes the current one in the same way as a grid
    ''' click, and the list's own selection is passed on through W_Rmdy.
    ''' </summary>
    Private Sub LstMedicin2Patient_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstMedicin2Patient.SelectedIndexChanged

        If LstMedicin2Patient.SelectedIndex < 0 Then Exit Sub
        W_Rmdy = LstMedicin2Patient.SelectedItem
        W_Rmdy = W_Rmdy.Trim

        TxtRmdy.Text = W_Rmdy


    End Sub
    ''' <summary>
    ''' Toggles the prescription marker on the double-clicked row.
    ''' </summary>
    Private Sub DGV1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV1.CellDoubleClick

        If DGV1.RowCount < 1 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        DGVIdx = e.RowIndex

        ' A marker cell never written holds Nothing, and in VB Nothing = "" is True, so the first
        ' double-click on a fresh row marks it.
        If DGV1.Rows.Item(DGVIdx).Cells("edit").Value = "" Then
            DGV1.Rows.Item(DGVIdx).Cells("edit").Value = "*"
            DGV1.Rows.Item(DGVIdx).Cells("edit").Style.BackColor = Color.Coral
        Else
            DGV1.Rows.Item(DGVIdx).Cells("edit").Value = ""
            DGV1.Rows.Item(DGVIdx).Cells("edit").Style.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Acts on the row in DGVIdx: the keypad + key marks it and the keypad - key unmarks it.
    ''' </summary>
    Private Sub DGV1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DGV1.KeyUp

        ' A grid cleared or rebuilt with fewer rows has no current cell or no row DGVIdx.
        If DGV1.CurrentCell Is Nothing Or DGVIdx >= DGV1.Rows.Count Then Exit Sub
        Select Case e.KeyCode

            Case Keys.Add
                DGV1.Rows.Item(DGVIdx).Cells("edit").Value = "*"
                DGV1.Rows.Item(DGVIdx).Cells("edit").Style.BackColor = Color.Coral

            Case Keys.Subtract
                DGV1.Rows.Item(DGVIdx).Cells("edit").Value = ""
                DGV1.Rows.Item(DGVIdx).Cells("edit").Style.BackColor = Color.White

            ' Arrow keys and Enter move the current cell without raising CellClick. KeyUp comes
            ' after the move, so CurrentCell.RowIndex is the new row. Other navigation keys such
            ' as Tab or Page Down leave DGVIdx on the last tracked row.
            Case Keys.Down
                DGVIdx = DGV1.CurrentCell.RowIndex

            Case Keys.Up
                DGVIdx = DGV1.CurrentCell.RowIndex

            Case Keys.Return
                DGVIdx = DGV1.CurrentCell.RowIndex
        End Select
    End Sub
    ''' <summary>
    ''' Opens a fresh FrmRmdyDoc as an MDI child of the main menu form, first closing any already
    ''' open, so only one copy is shown at a time.
    ''' </summary>
    Private Sub BtnBiblio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBiblio.Click

        Dim X, Y As Integer
        Dim CurForm As Form

        If W_RMDY_DOCS > 0 Then
            ' Closing a form removes it from OpenForms. Walking from the end keeps the remaining
            ' indices valid while forms are closed.
            For ik = System.Windows.Forms.Application.OpenForms.Count - 1 To 0 Step -1
                If System.Windows.Forms.Application.OpenForms.Item(ik).Name = "FrmRmdyDoc" Then
                    System.Windows.Forms.Application.OpenForms.Item(ik).Close()
                End If
            Next ik
        End If
        ' From now on the next click knows that a document form may be open and searches for it.
        W_RMDY_DOCS = 1

        ' CurFrm is shared with code outside this form, so it holds the newest document form after
        ' this call.
        CurFrm = New FrmRmdyDoc
        CurFrm.MdiParent = OrgAnaLite_Menu
        CurFrm.Show()
        CurForm = CurFrm
        CurForm.MaximizeBox = False
        CurForm.FormBorderStyle = FormBorderStyle.FixedSingle

        CurForm.MdiParent = OrgAnaLite_Menu
        CurForm.StartPosition = FormStartPosition.Manual
        ' Places the form near the bottom-right of the parent's client area. Example: client width
        ' 1200, form width 400 and a 3D border width of 2 give X = 1200 - (400 + 4 + 18) = 778. Y
        ' is derived the same way with a margin of 35.
        X = OrgAnaLite_Menu.ClientSize.Width - (CurForm.Width + System.Windows.Forms.SystemInformation.Border3DSize.Width * 2 + 18)
        Y = OrgAnaLite_Menu.ClientSize.Height - (CurForm.Height + System.Windows.Forms.SystemInformation.Border3DSize.Height * 2 + 35)
        CurForm.Location = New Point(X, Y)

        CurForm.Show()
        CurForm = Nothing
        CurFrm.WindowState = FormWindowState.Normal
        ' Cascade rearranges all MDI children of the menu form, including the document form just
        ' placed.
        OrgAnaLite_Menu.LayoutMdi(MdiLayout.Cascade)


    End Sub


    ''' <summary>
    ''' Closing this way also raises FormClosing, which resets W_ORGANISNOS.
    ''' </summary>
    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub
End Class
