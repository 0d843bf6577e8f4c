' Fills the tree with one root and eight placeholder rows of five values, then starts a background
' thread that reads those rows back into reVisionPos_List. The thread then walks the list. For
' each entry it updates the Photo_Process progress text, highlights the matching row, writes the
' row index into mUpCam's Txt_BinaryImg_Min box and calls mUpCam.Method3_Click_2. Control updates
' from the thread go through Invoke, and an exception stops the loop and is reported in a message
' box.
Imports Garretor.App
Imports Garretor.Core
Imports Garretor.Motion.Calibration
Imports Garretor.Motion.Calibrations
Imports Garretor.VisionCore
Imports PLCAP.RepositoryHelper
Imports System.Drawing.Imaging
Imports System.Threading

Namespace PLCAP
    Partial Public Class CalibrationForm
        Inherits PLCForm

        Private Sub Btn_Photo_Click(sender As Object, e As EventArgs) Handles Btn_Photo.Click
            ' Rebuilding from scratch leaves exactly one root at index 0, which the worker thread
            ' reaches through Nodes(0).
            Me.TreeView1.Nodes.Clear()
            TreeView1.Nodes.Add(New TreeNode())
            ' Each of the eight rows holds five tab-separated fields, and the trailing tab leaves
            ' an empty sixth piece after splitting that the loop never reads.
            For q As Integer = 0 To 7
                Dim newNode As TreeNode = New TreeNode()
                newNode.Text = "V1:0" + vbTab + "V2:0" + vbTab + "V3:0" + vbTab + "V4:0" + vbTab + "V5:0" + vbTab
                TreeView1.Nodes(0).Nodes.Add(newNode)
            Next

            ' With eight rows this is 7, the index of the last row.
            ListNum = Me.TreeView1.Nodes(0).Nodes.Count - 1

            Dim i As Integer
            ' The counter i is declared outside the lambda, so every nested Invoke closure below
            ' shares this one variable.
            Thread_Photo = New Thread(Sub()
                                          Try
                                              Dim CosTrackNum As Integer = TreeView1.Nodes(0).Nodes.Count
                                              For i = 0 To CosTrackNum - 1
                                                  ' Split with no arguments breaks on any whitespace,
                                                  ' so the tabs written above separate the fields.
                                                  Dim s As String() = TreeView1.Nodes(0).Nodes(i).Text.Split() '空间分隔符为空格符
                                                  Dim reVisionPos_new As PositionArray = New PositionArray
                                                  ' Each field drops its first two characters before
                                                  ' parsing, and entries are appended, so the list
                                                  ' also keeps items added by earlier clicks.
                                                  reVisionPos_new.X = Double.Parse(s(0).Remove(0, 2))
                                                  reVisionPos_new.Y = Double.Parse(s(1).Remove(0, 2))
                                                  reVisionPos_new.Z = Double.Parse(s(2).Remove(0, 2))
                                                  reVisionPos_new.C = Double.Parse(s(3).Remove(0, 2))
                                                  reVisionPos_new.A = Double.Parse(s(4).Remove(0, 2))
                                                  reVisionPos_List.Add(reVisionPos_new)
                                              Next
                                              Photo_Process.Invoke(New MethodInvoker(Sub() Photo_Process.Text = "图片处理:"))

                                              For i = 0 To reVisionPos_List.Count - 1
                                                  ' Invoke waits for the UI thread, so the closure
                                                  ' reads i before the loop advances; with eight
                                                  ' entries the first pass shows 1/7, where the second
                                                  ' number counts the entries left after this one.
                                                  Photo_Process.Invoke(New MethodInvoker(Sub() Photo_Process.Text = "图片处理:" + (i + 1).ToString() + "/" + (reVisionPos_List.Count - i - 1).ToString))
                                                  TreeView1.Invoke(New MethodInvoker(Sub()
                                                                                         For i1 As Integer = 0 To TreeView1.Nodes(0).Nodes.Count - 1
                                                                                             If i1 = i Then
                                                                                                 ' Colours are assigned only when they differ, so
                                                                                                 ' rows that already show the right colour are left
                                                                                                 ' alone.
                                                                                                 If TreeView1.Nodes(0).Nodes(i1).BackColor <> Color.Green Then
                                                                                                     TreeView1.Nodes(0).Nodes(i1).BackColor = Color.Green
                                                                                                 End If
                                                                                             Else
                                                                                                 If TreeView1.Nodes(0).Nodes(i1).BackColor <> SystemColors.Control Then
                                                                                                     TreeView1.Nodes(0).Nodes(i1).BackColor = SystemColors.Control
                                                                                                 End If
                                                                                             End If
                                                                                         Next
                                                                                     End Sub))

                                                  ' The row index is in the text box before
                                                  ' Method3_Click_2 is called, and that call is made
                                                  ' directly from the worker thread rather than
                                                  ' through Invoke.
                                                  Me.mUpCam.Txt_BinaryImg_Min.Invoke(New MethodInvoker(Sub() Me.mUpCam.Txt_BinaryImg_Min.Text = CType(i, String)))
                                                  Me.mUpCam.Method3_Click_2(Method3, e)

                                              Next
                                              ' Resets the progress label to its bare prefix once
                                              ' the loop has run through the list.
                                              Photo_Process.Invoke(New MethodInvoker(Sub() Photo_Process.Text = "图片处理:"))

                                          Catch ex As Exception
                                              ' An exception skips all remaining entries, and this
                                              ' box is shown from the worker thread.
                                              MessageBox.Show("error: " & ex.Message & vbCrLf, "Error")
                                          End Try
                                      End Sub)
            ' Start returns at once, so the click handler finishes while the worker keeps running.
            Thread_Photo.Start()
        End Sub
    End Class
End Namespace
