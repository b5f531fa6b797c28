' Shows the saved biofeedback training images for the current study one at a time, each with its
' two scores. On load the form reads numbered .data files from the study folder into imageData and
' the score lines of the study's .ini file into fenArray. The four buttons then move imageIndex to
' the first, previous, next or last image. Image k pairs with scores fenArray(2k) and
' fenArray(2k+1), so every handler redraws the picture and both score labels from that one index.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing
Imports ImageEvent
Imports LoginDLL

Public Class frmBiofeedbackReport
    Private clsImageEvent As ImageEvent.ImageEvent
    Dim GetPatientDataPath As String
    Dim FileCount As Integer = 0
    Private imageIndex As Integer = 0
    Private fenIndex As Integer
    Private ResearchIndex As Integer = 0
    ''' <summary>
    ''' Both arrays start with a single slot, because ResearchIndex and FileCount are still 0 when
    ''' these initializers run; Load resizes both.
    ''' </summary>
    Private fenArray(ResearchIndex) As String
    Private imageData(FileCount) As Image

    Private Sub frmBiofeedbackReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsImageEvent = New ImageEvent.ImageEvent
        ' Parenting the labels to the picture box lets their transparent backcolor show the image
        ' behind them instead of the form.
        Lab1.Parent = PicReView
        Lab2.Parent = PicReView


        Lab1.BackColor = Color.Transparent
        Lab2.BackColor = Color.Transparent

        GetPatientDataPath = Application.StartupPath & "\biofiles\" & strStudyID.ToString & "\"
        Try
            ' Files are numbered from 1.data upward and the loop stops at the first missing
            ' number, so a gap hides every later file; at most 151 are read.
            For i As Integer = 0 To 150 Step 1
                FileCount = FileCount + 1
                If System.IO.File.Exists(GetPatientDataPath & FileCount.ToString & ".data") Then
                    imageData(i) = clsImageEvent.ReturnPhoto(clsImageEvent.GetPictureData(GetPatientDataPath & FileCount.ToString & ".data"))
                    ' Growing the array after each load keeps one empty slot at the end: with
                    ' three files found, Length is 4 and the last image sits at index 2, which is
                    ' why the navigation buttons use Length - 2.
                    ReDim Preserve imageData(FileCount)
                Else
                    Exit For
                End If
            Next i
            ' If no file was found, slot 0 is Nothing and the picture box shows no image.
            PicReView.Image = imageData(0)

            If System.IO.File.Exists(Application.StartupPath & "\biofiles\" & strStudyID.ToString & "\" & strStudyID & ".ini") Then
                Dim objStreamReader As StreamReader
                objStreamReader = File.OpenText(Application.StartupPath & "\biofiles\" & strStudyID.ToString & "\" & strStudyID & ".ini")
                Try

                ' The first line gives how many score lines follow; ReDim then leaves one spare
                ' slot beyond them. Any read or parse failure reaches the outer Catch, after
                ' Finally closes the reader.
                fenIndex = CInt(objStreamReader.ReadLine().ToString)
                ReDim fenArray(fenIndex)
                For ii As Integer = 0 To fenIndex - 1 Step 1
                    fenArray(ii) = objStreamReader.ReadLine().ToString()
                Next ii

                Finally
                    objStreamReader.Close()
                End Try

                Lab1.Text = fenArray(0).ToString & "分"
                Lab2.Text = fenArray(1).ToString & "分"
                ' Each training has two scores, so six score lines give three trainings.
                LabDisplay.Text = "总共有" & fenIndex \ 2 & "次训练，当前是第" & imageIndex + 1 & "次训练"
            Else
                MessageBox.Show("该生物反馈成绩丢失，请联系管理员！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "图片加载_错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        Try
            If imageIndex = 0 Then
                MessageBox.Show("已经是首页了！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                imageIndex = 0
            End If
            PicReView.Image = imageData(imageIndex)
            ' Blanks the scores when the image has no full pair. For example, fenIndex 5 and
            ' imageIndex 2 gives 2*2+1 = 5 >= 5. Exiting here skips LabDisplay, which keeps its
            ' earlier text.
            If 2 * imageIndex >= fenIndex Or (2 * imageIndex + 1) >= fenIndex Then
                Lab1.Text = "" : Lab2.Text = ""
                Exit Sub
            End If
            Lab1.Text = fenArray(2 * imageIndex).ToString & " 分"
            Lab2.Text = fenArray(2 * imageIndex + 1).ToString & " 分"
            LabDisplay.Text = "总共有" & fenIndex \ 2 & "次训练，当前是第" & imageIndex + 1 & "次训练"

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnFirst_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        Try
            If imageIndex = 0 Then
                MessageBox.Show("已经是首页了！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                ' The first-image check above guarantees this never goes below 0.
                imageIndex -= 1
            End If
            PicReView.Image = imageData(imageIndex)

            If 2 * imageIndex >= fenIndex Or (2 * imageIndex + 1) >= fenIndex Then
                Lab1.Text = "" : Lab2.Text = ""
                Exit Sub
            End If
            Lab1.Text = fenArray(2 * imageIndex).ToString & " 分"
            Lab2.Text = fenArray(2 * imageIndex + 1).ToString & " 分"
            LabDisplay.Text = "总共有" & fenIndex \ 2 & "次训练，当前是第" & imageIndex + 1 & "次训练"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnUp_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        Try
            ' Length - 2 is the last loaded image, so Next stops there. With no files loaded
            ' Length is 1, the test is 0 >= -1, and it always warns.
            If imageIndex >= imageData.Length - 2 Then
                MessageBox.Show("已经是尾页了！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                imageIndex += 1
            End If
            PicReView.Image = imageData(imageIndex)
            If 2 * imageIndex >= fenIndex Or (2 * imageIndex + 1) >= fenIndex Then
                Lab1.Text = "" : Lab2.Text = ""
                Exit Sub
            End If

            Lab1.Text = fenArray(2 * imageIndex).ToString & " 分"
            Lab2.Text = fenArray(2 * imageIndex + 1).ToString & " 分"
            LabDisplay.Text = "总共有" & fenIndex \ 2 & "次训练，当前是第" & imageIndex + 1 & "次训练"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnNext_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        Try
            If imageIndex >= imageData.Length - 2 Then
                MessageBox.Show("已经是尾页了！", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                ' Jumps straight to the last loaded image, skipping the empty slot at the end of
                ' the array.
                imageIndex = imageData.Length - 2
            End If
            PicReView.Image = imageData(imageIndex)
            If 2 * imageIndex >= fenIndex Or (2 * imageIndex + 1) >= fenIndex Then
                Lab1.Text = "" : Lab2.Text = ""
                Exit Sub
            End If

            Lab1.Text = fenArray(2 * imageIndex).ToString & " 分"
            Lab2.Text = fenArray(2 * imageIndex + 1).ToString & " 分"
            LabDisplay.Text = "总共有" & fenIndex \ 2 & "次训练，当前是第" & imageIndex + 1 & "次训练"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnLast_Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
