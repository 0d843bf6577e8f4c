Imports System.IO
Imports System.Reflection

''' <summary>The dispensing-program editor (DisControl) on the main window's program page.</summary>
Partial Public Class EditorTests

    ''' <summary>
    ''' Every conversion between step objects and program lines in these tests goes through head 0's
    ''' object, so written and parsed lines match.
    ''' </summary>
    Private Shared Function Dis() As Dispensing
        Return PlcController.Dis(0)
    End Function

    ''' <summary>Writes a program for head 0, station 0 of the product in Sys.ini, as the editor keeps it.</summary>
    Private Shared Sub Store(ParamArray steps As Object())
        Wmx_ControlerBase.Start()
        ' The product name comes from Sys.ini with "1" as the default, so ProgramFile(0, 0) names
        ' the file the editor loads.
        PlcController.CurrentProductName = GetINI("Product", "Name", "1", IniFilePath)
        Dim f As String = DisControl.ProgramFile(0, 0)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        ' One line per step, in order; Store() with no steps writes an empty file, so the editor
        ' opens with no rows and the dialog test can count exactly the three it adds.
        File.WriteAllLines(f, steps.Select(Function(s) Dispensing.DJ_GetStr(s, Dis())).ToArray, System.Text.Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' Row indices the tests rely on: 0 init, 1 start at (10, 10), 2 line to (60, 10) at Z 1, 3 end
    ''' with WaitPos 5.
    ''' </summary>
    Private Shared Function Program4() As Object()
        Return {New Dispensing.DJ_Init With {.Vel = 100},
                New Dispensing.DJ_Start With {.X = 10, .Y = 10, .Z = 1},
                New Dispensing.DJ_Line With {.X = 60, .Y = 10, .Z = 1, .Speed = 20},
                New Dispensing.DJ_End With {.WaitPos = 5}}
    End Function

    ''' <summary>Starts the program as Sub Main does, shows the editor page; the panel is 100 x 50 mm.</summary>
    Private Shared Function Open(Optional autoType As String = "Null") As MainForm
        ' Written to Sys.ini before Program.Start so the started program reads it; the
        ' path-generation tests pass "IC_PicoDot" or "Ag_Dot" instead.
        SetINI("Product", "AutoType", autoType, IniFilePath)
        Panle.Width = 100
        Panle.Length = 50
        Dim main As MainForm = Program.Start()
        PlcController.User = _User.工程师
        main.Show()
        main.Pages.SelectedTab = main.Pages.TabPages("Editor")
        Pump(300)
        main.Editor.原画.PerformClick()
        Pump(300)
        Return main
    End Function

    Private Shared Function Grid(main As MainForm) As DataGridView
        Return main.Editor.DotTableDataGridView
    End Function

    Private Shared Function Lines(main As MainForm) As String()
        ' One string per grid row, in display order, from column 1, the step text that DJ_SetStr
        ' parses back into a step object.
        Return Grid(main).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
    End Function

    Private Shared Sub SelectRow(main As MainForm, i As Integer)
        ' Making a cell of row i current is how the tests pick the step that 删除, 复制, 移动到 and
        ' dragging act on.
        Grid(main).CurrentCell = Grid(main).Rows(i).Cells(1)
        Pump(250)
    End Sub

    ''' <summary>Answers the dialogs that a click opens: the given action on each new form, OK on message boxes
    ''' (their texts go to shown).</summary>
    Private Shared Sub WithDialogs(click As Action, answer As Action(Of Form), Optional shown As List(Of String) = Nothing)
        ' A modal form stays open across several ticks; the set makes sure each one is answered
        ' only once.
        Dim seen As New HashSet(Of Form)
        ' A WinForms Timer ticks on the UI thread only while messages are pumped; the modal loop
        ' of a dialog opened inside click() pumps them, so answers arrive while click() is still
        ' blocked.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToArray takes a snapshot because answering closes forms and would
                               ' change OpenForms during the loop; only modal forms are answered,
                               ' so the main window is left alone.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   If f.Modal AndAlso seen.Add(f) Then
                                       ' Message boxes are recognised by type name and their text
                                       ' read from the private field msgbox_text by reflection;
                                       ' shown?.Add skips this when no list is passed.
                                       If f.GetType.Name.Contains("MessageBox") Then
                                           shown?.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                           ' The first button found depth-first that means OK or
                                           ' Yes, by DialogResult or text, is clicked; a box
                                           ' without one is closed.
                                           Dim ok = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK OrElse b.DialogResult = DialogResult.Yes OrElse b.Text = "OK" OrElse b.Text = "Yes")
                                           If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
                                       Else
                                           answer(f)
                                       End If
                                   End If
                               Next
                           End Sub
        t.Start()
        click()
        t.Stop()
        t.Dispose()
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Depth-first: each child is followed by its own descendants; c itself is not included.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub UndoRemovesTheLastChangeAndRedoBringsItBack()
        Store(Program4())
        Using main = Open()
            ' Row 3 is the end step; the row count traces the history: 4, then 3 after 删除, 4 after
            ' 恢复 and 3 again after 重做.
            SelectRow(main, 3)
            main.Editor.删除.PerformClick()
            Assert.Equal(3, Grid(main).Rows.Count)
            main.Editor.恢复.PerformClick()
            Assert.Equal(4, Grid(main).Rows.Count)
            main.Editor.重做.PerformClick()
            Assert.Equal(3, Grid(main).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndPasteDuplicateAStep()
        Store(Program4())
        Using main = Open()
            SelectRow(main, 2)
            main.Editor.复制.PerformClick()
            ' The pasted line lands at index 1, before the selected start step, pushing the
            ' original line from 2 to 3, so l(1) and l(3) hold the same text.
            SelectRow(main, 1)
            Pump(200)
            main.Editor.插入剪贴板.PerformClick()
            Dim l = Lines(main)
            Assert.Equal(5, l.Length)
            Assert.Equal(l(1), l(3))
            Assert.IsType(Of Dispensing.DJ_Line)(Dispensing.DJ_SetStr(l(1), Dis()))
        End Using
    End Sub

    <Fact>
    Public Sub MoveToWhileHeld_TakesTheHeadToTheStep_AndLettingGoStopsIt()
        Store(Program4())
        Using main = Open()
            ' Calls ToolStripItem's protected OnMouseDown or OnMouseUp on 移动到 by reflection, so
            ' the button can be held and released without a real mouse.
            Dim Press = Sub(Name As String) GetType(ToolStripItem).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).
                Invoke(main.Editor.移动到, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
            ' All three axes start at 0, so row 2's target (60, 10, 1) is far enough away for the
            ' move to be stopped part-way.
            Dis.AxisX.Move(0, 1000) : Dis.AxisY.Move(0, 1000) : Dis.AxisZ.Move(0, 1000)
            Pump(300)
            SelectRow(main, 2)
            Press("OnMouseDown")
            Pump(100)
            ' After a 100 ms hold and release the axis must be stopped strictly between start and
            ' target, with 0.5 and 59 as bounds.
            Press("OnMouseUp")
            Pump(100)
            Assert.False(Dis.AxisX.CmdRun)
            Assert.InRange(Dis.AxisX.Position, 0.5, 59)
            Press("OnMouseDown")
            ' Held this time until Dis.Go clears or 5 s pass; the head must then stand exactly at
            ' the line's end point.
            Dim Until = Now.AddSeconds(5)
            Do While Dis.Go AndAlso Now < Until
                Pump(20)
            Loop
            Assert.False(Dis.Go)
            Assert.Equal(60.0, Dis.AxisX.Position, 3)
            Assert.Equal(10.0, Dis.AxisY.Position, 3)
            Assert.Equal(1.0, Dis.AxisZ.Position, 3)
            Press("OnMouseUp")
        End Using
    End Sub

    <Fact>
    Public Sub ThePreviewDrawsTheLineAndTheCheckReportsAProgramWithoutAnEnd()
        Store(Program4())
        Using main = Open()
            Dim viewer = main.Editor.ImageViewer1
            ' The line runs from (10, 10) to (60, 10) mm: at 10 px/mm and zoom 1, through (350, 100).
            Using bmp As New Bitmap(viewer.Width, viewer.Height)
                viewer.DrawToBitmap(bmp, New Rectangle(0, 0, viewer.Width, viewer.Height))
                ' Range(97, 7) scans y = 97 to 103 in column 350; any pixel there with a red
                ' channel above 150 counts as the drawn line.
                Assert.True(Enumerable.Range(97, 7).Any(Function(y) bmp.GetPixel(350, y).R > 150))
            End Using
            SelectRow(main, 3)
            ' Deleting row 3 removes the end step, which the editor's check then reports in
            ' Status.
            main.Editor.删除.PerformClick()
            Pump(400)
            Assert.Contains("End", main.Editor.Status.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingTheLinesEndPointChangesItsXYInTheGrid()
        Store(Program4())
        Using main = Open()
            SelectRow(main, 2)
            Dim viewer = main.Editor.ImageViewer1
            Dim mouse = Sub(name As String, b As MouseButtons, x As Integer, y As Integer)
                            GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(viewer, {New MouseEventArgs(b, 1, x, y, 0)})
                        End Sub
            ' The line's end (60, 10) mm is at pixel (600, 100); it is dragged to (450, 200).
            mouse("OnMouseDown", MouseButtons.Left, 600, 100)
            ' Row 2 was selected first, so the drag edits that step; at 10 px per mm, (450, 200)
            ' gives (45, 20) mm, read back from row 2.
            mouse("OnMouseMove", MouseButtons.Left, 450, 200)
            mouse("OnMouseUp", MouseButtons.Left, 450, 200)
            Pump(300)
            Dim line As Dispensing.DJ_Line = Dispensing.DJ_SetStr(Lines(main)(2), Dis())
            Assert.Equal(45.0, line.X, 3)
            Assert.Equal(20.0, line.Y, 3)
        End Using
    End Sub

    <Fact>
    Public Sub BatchChangeSetsZOnARangeOfRows()
        Store(Program4())
        Using main = Open()
            WithDialogs(Sub() main.Editor.批量修改Z轴位置.PerformClick(),
                        Sub(f)
                            Dim b = DirectCast(f, BatchChangeForm)
                            ' The row range is inclusive: rows 1 and 2, the start and the line
                            ' step, both get Z 3.5.
                            b.StartBox.Value = 1 : b.EndBox.Value = 2 : b.ValueBox.Value = 3.5D
                            b.OKButton.PerformClick()
                        End Sub)
            Dim l = Lines(main)
            Assert.Equal(3.5, CType(Dispensing.DJ_SetStr(l(1), Dis()), Dispensing.DJ_Start).Z, 3)
            Assert.Equal(3.5, CType(Dispensing.DJ_SetStr(l(2), Dis()), Dispensing.DJ_Line).Z, 3)
        End Using
    End Sub

    <Fact>
    Public Sub TheProgramIsThereAfterARestart()
        Store(Program4())
        Dim kept As String()
        Using main = Open()
            SelectRow(main, 1)
            ' No Store runs between the two Opens, so the rows found after the restart must have
            ' been saved by the editor itself.
            main.Editor.删除.PerformClick()
            kept = Lines(main)
        End Using
        Using main = Open()
            Assert.Equal(kept, Lines(main))
        End Using
    End Sub

    <Fact>
    Public Sub TheCameraViewShowsTheHeadsCamera_AndADoubleClickOnTheMarkMovesXYThere()
        Store(Program4())
        Using main = Open()
            ' The head starts at (1, 0.5); after the double-click it must be back at (0, 0).
            Dis.AxisX.Move(1, 1000) : Dis.AxisY.Move(0.5, 1000)
            main.Editor.显示切换.PerformClick()
            Pump(600)
            ' The mark is the dark spot inside the (light) camera image; the user double-clicks on it.
            Dim view = main.Editor.C_NdividualImage1.hWindow_Final1.hWindowControl
            Dim dark As New List(Of Point), light As New List(Of Point)
            Using bmp As New Bitmap(view.Width, view.Height)
                view.DrawToBitmap(bmp, New Rectangle(0, 0, view.Width, view.Height))
                ' Every second pixel in both directions is sampled; brightness below 0.3 counts as
                ' dark.
                For y As Integer = 0 To bmp.Height - 1 Step 2
                    For x As Integer = 0 To bmp.Width - 1 Step 2
                        If bmp.GetPixel(x, y).GetBrightness < 0.3 Then dark.Add(New Point(x, y)) Else light.Add(New Point(x, y))
                    Next
                Next
            End Using
            ' The bounding box of the light pixels stands for the camera image; only dark pixels
            ' inside it are kept, and their average gives the click point.
            Dim Inside As New Rectangle(light.Min(Function(q) q.X), light.Min(Function(q) q.Y), 0, 0)
            Inside.Width = light.Max(Function(q) q.X) - Inside.X : Inside.Height = light.Max(Function(q) q.Y) - Inside.Y
            Dim inner = dark.Where(Function(p) Inside.Contains(p)).ToList
            GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(view,
                {New MouseEventArgs(MouseButtons.Left, 2, CInt(inner.Average(Function(p) p.X)), CInt(inner.Average(Function(p) p.Y)), 0)})
            Dim Until = Now.AddSeconds(5)
            ' Do ... Loop While pumps at least once before Dis.Go is checked, giving the move time
            ' to start; the wait ends after 5 s at most.
            Do
                Pump(50)
            Loop While Dis.Go AndAlso Now < Until
            Assert.Equal(0.0, Dis.AxisX.Position, 1)
            Assert.Equal(0.0, Dis.AxisY.Position, 1)
        End Using
    End Sub

    <Fact>
    Public Sub TheICPathUsesTheDefaultsFromTheSettings()
        Store()
        Panle.ITO_U = 3 : Panle.ITO_D = 0 : Panle.ITO_L = 0 : Panle.ITO_R = 0 : Panle.IC_Count = 0
        PlcController.DT(10).S = 300
        Using main = Open("IC_PicoDot")
            ' Any dialog the generator opens is simply closed; only DJ_GroupLine rows are counted.
            WithDialogs(Sub() main.Editor.自动生成路径.PerformClick(), Sub(f) f.Close())
            ' DotMaxWidth 1 mm: 3 mm of ITO take three glue bands.
            Assert.Equal(3, Lines(main).Count(Function(l) TypeOf Dispensing.DJ_SetStr(l, Dis()) Is Dispensing.DJ_GroupLine))
        End Using
    End Sub

    <Fact>
    Public Sub AChipCloserToTheTopThanTheFailover_GetsNoBandAbove_AndNoBandIsLost()
        Store()
        Panle.ITO_U = 5 : Panle.ITO_D = 0 : Panle.ITO_L = 0 : Panle.ITO_R = 0 : Panle.IC_Count = 1
        ' The chip spans y 0.2 to 1.2 mm, so 5 - 1.2 = 3.8 mm of ITO_U remain below it.
        Panle.IC_X(0) = 40 : Panle.IC_Y(0) = 0.2 : Panle.IC_Width(0) = 20 : Panle.IC_Height(0) = 1
        PlcController.DT(10).S = 300
        Using main = Open("IC_PicoDot")
            WithDialogs(Sub() main.Editor.自动生成路径.PerformClick(), Sub(f) f.Close())
            Dim Bands = Lines(main).Select(Function(l) Dispensing.DJ_SetStr(l, Dis())).OfType(Of Dispensing.DJ_GroupLine).ToArray
            ' Two segments beside the chip, then 3.8 mm below it take four bands.
            Assert.Equal(6, Bands.Length)
            Assert.DoesNotContain(Bands, Function(b) b.START_X = 0 AndAlso b.END_X = 0)
        End Using
    End Sub

    <Fact>
    Public Sub CopyToWritesTheProgramForTheOtherHead()
        Store(Program4())
        ' Heads is raised to 2 only for this test; Finally sets it back to 1 even when an
        ' assertion fails.
        SetINI("Dispensing", "Heads", "2", IniFilePath)
        Try
            ' Deleting first makes the comparison read a file written by this run; File.Delete
            ' does not throw when the file is missing.
            File.Delete(DisControl.ProgramFile(1, 0))
            Using main = Open()
                WithDialogs(Sub() main.Editor.复制到.PerformClick(), Sub(f) f.Close())
                Assert.Equal(Lines(main), File.ReadAllLines(DisControl.ProgramFile(1, 0)))
                Assert.True(PlcController.Dis(1).UpData)
            End Using
        Finally
            SetINI("Dispensing", "Heads", "1", IniFilePath)
        End Try
    End Sub

    <Fact>
    Public Sub CopyToAHeadWhoseFileCannotBeWritten_DoesNotSayItIsDone()
        Store(Program4())
        SetINI("Dispensing", "Heads", "2", IniFilePath)
        Dim target As String = DisControl.ProgramFile(1, 0)
        Try
            File.Delete(target)
            ' A directory under the program file's name makes writing that file fail, while the
            ' confirmation box still appears.
            Directory.CreateDirectory(target)
            Using main = Open()
                Dim shown As New List(Of String)
                ' shown collects every message box text; the confirmation must be among them and
                ' the completion message must not.
                WithDialogs(Sub() main.Editor.复制到.PerformClick(), Sub(f) f.Close(), shown)
                Assert.Contains("文件复制到 1 ,确定操作？", shown)
                Assert.DoesNotContain("复制 完成！", shown)
            End Using
        Finally
            Directory.Delete(target)
            SetINI("Dispensing", "Heads", "1", IniFilePath)
        End Try
    End Sub

    <Fact>
    Public Sub TheSilverDotPathIsBuiltFromThePanelValuesInTheDTRegisters()
        Store()
        PlcController.DT(80).S = 2
        ' The dot's expected position traces these values: 1050 / 100 = 10.5 for X and 2000 / 100
        ' = 20 for Y.
        PlcController.DT(81).S = 1050 : PlcController.DT(82).S = 2000
        PlcController.DT(83).S = 3000 : PlcController.DT(84).S = 4000
        Using main = Open("Ag_Dot")
            WithDialogs(Sub() main.Editor.自动生成路径.PerformClick(), Sub(f) f.Close())
            Dim l = Lines(main)
            Assert.Equal(3, l.Length)
            Assert.IsType(Of Dispensing.DJ_Init)(Dispensing.DJ_SetStr(l(0), Dis()))
            Dim dot As Dispensing.DJ_Dot = Dispensing.DJ_SetStr(l(1), Dis())
            Assert.Equal(10.5, dot.X, 3)
            Assert.Equal(20.0, dot.Y, 3)
            Assert.Equal(3, File.ReadAllLines(DisControl.ProgramFile(0, 0)).Length)
        End Using
    End Sub

End Class
