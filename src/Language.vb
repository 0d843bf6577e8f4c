' Switches the thread's UI culture between Chinese and English and re-applies each form's
' localized resources through ComponentResourceManager, walking child controls, tool strip items,
' grid columns and combo box items. The chosen language is persisted in PlcController.SaveBase
' under SaveBase.Language_No, and CurrentLanguage caches the last applied value. Assigning
' SysLanguage writes storage first, relocalizes the visible open forms, raises FormLanguageChange,
' and only then updates the cache. SyncLanguage reapplies the stored language whenever the cache
' has drifted from storage.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading

Namespace PLCAP
Public Class Language
    Public Shared Event FormLanguageChange(ByVal OldLanguage As LanguageEnum, ByVal NewLanguage As LanguageEnum)
    Private Shared Sub OnFormLanguageChange(ByVal OldLanguage As LanguageEnum, ByVal NewLanguage As LanguageEnum)
        RaiseEvent FormLanguageChange(OldLanguage, NewLanguage)
    End Sub
    Public Enum LanguageEnum As Byte
        中文 = 0
        英文 = 1
    End Enum

    ''' <summary>
    ''' Cached last-applied language, defaulting to Chinese; the setter and SyncLanguage compare
    ''' against it to decide whether any work is needed.
    ''' </summary>
    Public Shared CurrentLanguage As LanguageEnum = LanguageEnum.中文
    ''' <summary>
    ''' 设置或读取语言
    ''' </summary>
    Public Shared Property SysLanguage() As LanguageEnum
        Get
            ' SaveBase is created on demand here, so reading the language works even before
            ' anything else has set it up.
            If PlcController.SaveBase Is Nothing Then
                PlcController.SaveBase = New SaveBase
            End If
            Dim lng As Byte = PlcController.SaveBase.ReadByte(SaveBase.Language_No)
            ' Any stored byte outside the enum range, for example 7, is treated as corrupt: it
            ' becomes 0 (Chinese), is written back, and is cached.
            If lng > 1 Then
                lng = 0
                PlcController.SaveBase.Write(SaveBase.Language_No, lng)
                CurrentLanguage = CType(lng, LanguageEnum)
            End If
            Return CType(lng, LanguageEnum)
        End Get
        Set(ByVal value As LanguageEnum)
            ' Assigning the already-cached language does nothing, so no forms are redrawn and no
            ' event fires.
            If value <> CurrentLanguage Then
                ' Storage must be written before the loop, because SetLanguage(frm) reads
                ' SysLanguage from storage to pick the culture.
                PlcController.SaveBase.Write(SaveBase.Language_No, CByte(value))
                For Each frm As Form In Application.OpenForms
                    ' Hidden forms are skipped and keep their previous texts.
                    If frm.Visible Then
                        SetLanguage(frm)
                    End If
                Next
                ' The event fires before the cache is updated, so handlers that read
                ' CurrentLanguage still see the old value.
                OnFormLanguageChange(CurrentLanguage, value)
                CurrentLanguage = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' 语言同步
    ''' </summary>
    Public Shared Sub SyncLanguage()
        ' Reads the stored value and assigns it back; the setter's comparison with CurrentLanguage
        ' means this only relocalizes when the cache and storage disagree.
        If CurrentLanguage <> SysLanguage Then SysLanguage = SysLanguage
    End Sub
    ''' <summary>
    ''' 设置窗口语言
    ''' </summary>
    Public Shared Function SetLanguage(ByVal Language1 As LanguageEnum, ByVal frm As Form) As Boolean
        Try
            ' Every value other than English falls through to zh-CN.
            Select Case Language1
                Case LanguageEnum.英文
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US") '设置字符串区域性:"en:英文" "zh:中文"
                Case Else
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("zh-CN")
            End Select
            ' Resources are looked up by the form's runtime type, using the thread's current UI
            ' culture.
            Dim res As New ComponentResourceManager(frm.GetType())
            frm.SuspendLayout()
            ' Children are localized first, then the form's own "$this" entries such as its
            ' caption and size.
            ApplyResouce(frm, res)
            res.ApplyResources(frm, "$this")
            ' Any exception yields False; Finally resumes layout in both cases without forcing an
            ' immediate layout pass.
            Return True
        Catch ex As Exception
            Return False
        Finally
            frm.ResumeLayout(False)
        End Try
    End Function
    ''' <summary>
    ''' 设置窗口语言
    ''' </summary>
    Public Shared Function SetLanguage(ByVal frm As Form) As Boolean
        ' Same as the overload above, except the culture comes from the stored SysLanguage rather
        ' than a parameter.
        Try
            Select Case SysLanguage
                Case LanguageEnum.英文
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US") '设置字符串区域性:"en:英文" "zh:中文"
                Case Else
                    Thread.CurrentThread.CurrentUICulture = New CultureInfo("zh-CN")
            End Select
            Dim res As New ComponentResourceManager(frm.GetType())
            frm.SuspendLayout()
            ApplyResouce(frm, res)
            res.ApplyResources(frm, "$this")
            Return True
        Catch ex As Exception
            Return False
        Finally
            frm.ResumeLayout(False)
        End Try
    End Function

    ''' <summary>
    ''' 设置用户控件语言
    ''' </summary>
    Public Shared Function SetLanguage(ByVal UserControl As UserControl) As Boolean
        ' The culture is not changed here; the user control is localized from its own type's
        ' resources under whatever UI culture the thread already has.
        Try
            Dim res As New ComponentResourceManager(UserControl.GetType())
            UserControl.SuspendLayout()
            ApplyResouce(UserControl, res)
            res.ApplyResources(UserControl, "$this")
            Return True
        Catch ex As Exception
            Return False
        Finally
            UserControl.ResumeLayout(False)
            UserControl.PerformLayout()
        End Try
    End Function
    ''' <summary>
    ''' 应用资源文件
    ''' </summary>
    Private Shared Sub ApplyResouce(ByVal control As Control, ByVal res As ComponentResourceManager)
        ' Each child sits in its own Try, so one failing control does not stop its siblings from
        ' being translated.
        For Each ctrl As Control In control.Controls
            Try
                ' User controls are tested before HasChildren, so they always use their own
                ' resource file rather than the parent's.
                If TypeOf ctrl Is UserControl Then  '用户控件
                    SetLanguage(CType(ctrl, UserControl))
                ElseIf ctrl.HasChildren Then  '递归
                    Try
                        ctrl.SuspendLayout()
                        Select Case True
                            ' Tool strip items are not in Controls, so they are handled by the
                            ' ToolStrip overload.
                            Case TypeOf ctrl Is ToolStrip OrElse ctrl.GetType().IsSubclassOf(GetType(ToolStrip))
                                ApplyResouce(CType(ctrl, ToolStrip), res)
                            Case TypeOf ctrl Is DataGridView OrElse ctrl.GetType().IsSubclassOf(GetType(DataGridView))
                                With DirectCast(ctrl, DataGridView)
                                    '列语言
                                    For i As Integer = 0 To .ColumnCount - 1
                                        ' Grid columns are not controls; each one is looked up by
                                        ' its column Name.
                                        res.ApplyResources(.Columns(i), .Columns(i).Name)
                                    Next
                                End With
                        End Select
                        ' The container's children are processed first, then its own entry under
                        ' its Name.
                        ApplyResouce(ctrl, res)
                        res.ApplyResources(ctrl, ctrl.Name)
                    Catch ex As Exception
                    Finally
                        ctrl.ResumeLayout(False)
                        ctrl.PerformLayout()
                    End Try
                Else
                    Select Case True
                        Case TypeOf ctrl Is ToolStrip OrElse ctrl.GetType().IsSubclassOf(GetType(ToolStrip))
                            ApplyResouce(CType(ctrl, ToolStrip), res)
                        Case TypeOf ctrl Is ComboBox OrElse ctrl.GetType().IsSubclassOf(GetType(ComboBox))
                            With CType(ctrl, ComboBox)
                                ' Item 0 uses key Name & "Item" and item i uses Name & "Item" & i;
                                ' a combo named cbMode with 3 items reads cbModeItem, cbModeItem1
                                ' and cbModeItem2, and any missing key leaves that item unchanged.
                                Dim index As Integer? = .Items.Count
                                If index > 0 Then
                                    Dim Str As String
                                    For i As Integer? = 0 To index - 1
                                        If i = 0 Then
                                            Str = res.GetString(.Name & "Item")
                                            If Str IsNot Nothing Then
                                                .Items.Insert(i, Str)
                                                ' When the item being replaced is selected, the
                                                ' selection moves to the new item before the old one
                                                ' is removed, so the selection survives the swap.
                                                If .SelectedItem Is .Items(i + 1) Then .SelectedIndex = .Items.IndexOf(.Items(i))
                                                .Items.RemoveAt(i + 1)
                                            End If
                                        Else
                                            Str = res.GetString(.Name & "Item" & CStr(i))
                                            If Str IsNot Nothing Then
                                                .Items.Insert(i, Str)
                                                If .SelectedItem Is .Items(i + 1) Then .SelectedIndex = .Items.IndexOf(.Items(i))
                                                .Items.RemoveAt(i + 1)
                                            End If
                                        End If
                                    Next
                                End If
                            End With
                        ' Plain leaf controls get their resources applied by Name.
                        Case Else
                            res.ApplyResources(ctrl, ctrl.Name)
                    End Select
                End If
            Catch ex As Exception
                '不处理，继续下一循环
            End Try
        Next
    End Sub
    ''' <summary>
    ''' 应用资源文件
    ''' </summary>
    Private Shared Sub ApplyResouce(ByVal toolstrip As ToolStrip, ByVal res As ComponentResourceManager)
        If toolstrip.Items.Count > 0 Then
            For Each obj As ToolStripItem In toolstrip.Items
                ApplyResouce(obj, res)
                ' Tooltips are copied from the translated text, so they follow the language;
                ' nested drop-down items do not get this copy.
                obj.ToolTipText = obj.Text
            Next
        End If
    End Sub
    ''' <summary>
    ''' 应用资源文件
    ''' </summary>
    Private Shared Sub ApplyResouce(ByVal item As ToolStripItem, ByVal res As ComponentResourceManager)
        ' Applies the item's own resources, then recurses into drop-down children so submenus at
        ' any depth are translated.
        res.ApplyResources(item, item.Name)
        If item.GetType().IsSubclassOf(GetType(ToolStripDropDownItem)) Then
            Dim tsb As ToolStripDropDownItem = CType(item, ToolStripDropDownItem)
            If tsb.DropDownItems.Count > 0 Then
                For Each obj As ToolStripItem In tsb.DropDownItems
                    ApplyResouce(obj, res)
                Next
            End If
        End If
    End Sub
End Class
End Namespace
