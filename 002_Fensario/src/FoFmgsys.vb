' Manages records of the TBL_管理情報 table in the Jet database Data.mdb beside the executable, each
' paired with a folder under Data named from its two name fields and its ID. subListDisplay fills
' LST_List with names and LST_Index with the IDs at the same positions. subDisplay loads the
' selected ID into the edit boxes, the picture and the embedded browser. Each edit box saves the
' whole record through funcUpdate when funcLostFocus returns True, and adding, deleting and
' renaming keep the row, both lists and the folder in step. The browser shows the record folder,
' keeps a Back stack in loNextFolder and gets a view mode sent to its shell window; a postal-code
' CSV import feeds the address lookup, and a license or trial check runs when the form is shown.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Public Class FoFmgsys

  Inherits System.Windows.Forms.Form

#Region "--- 定数宣言 ------------------------------------------------------------------"
  ''' <summary>
  ''' Guards FoFmgsys_Activated so the database check, connection and first display run once,
  ''' although Activated fires again each time the window regains focus.
  ''' </summary>
  Private lbFormOpen As Boolean = False

  ''' <summary>
  ''' Sent as the WM_COMMAND wParam by subDispBrowser; Load starts it at &amp;H702A and
  ''' BTN_Chenge_Click cycles it through four values.
  ''' </summary>
  Private llDispBrowser As Integer
  '＝＝＝ フォルダー・フィル・パス等 ＝＝＝
  Private lsAppFolder As String
  ''' <summary>
  ''' Root for every record folder: the Data folder under the startup path, created in Load when
  ''' missing.
  ''' </summary>
  Private lsDataFolder As String
  ''' <summary>
  ''' Folder of the record on display, set by subDisplay and funcFolderUpdate; images are copied
  ''' here, and the browser and the Back stack start here.
  ''' </summary>
  Private lsUserFolder As String

  Private loNextFolder As New Collection  '＝【 Top 】＝＝＝ Backのときに使用 ＝ （フォルダー）戻
  ''' <summary>
  ''' Compared with the browser's page title in DocumentCompleted to tell when the top folder is
  ''' shown; it is "about:blank" while no record is shown.
  ''' </summary>
  Private lsTopFolder As String

  Private lsImageName As String

  ''' <summary>
  ''' Used only by subDispBrowser to send a command to the browser's shell view window, with lParam
  ''' passed by reference and set to 0.
  ''' </summary>
  Private Declare Function SendMessage Lib "user32" Alias _
      "SendMessageW" (ByVal hWnd As Integer, ByVal wMsg As Integer, _
       ByVal wParam As Integer, ByRef lParam As Long) As Integer
  ''' <summary>
  ''' Called with GW_CHILD for the first child and GW_HWNDNEXT for each next sibling while
  ''' GetBrowserWindow walks the child windows.
  ''' </summary>
  Private Declare Function GetWindow Lib "user32" ( _
      ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer
  ''' <summary>
  ''' Fills the StringBuilder with the window's class name, up to the 255 characters given as
  ''' nMaxCount.
  ''' </summary>
  Private Declare Function GetClassName Lib "user32" Alias "GetClassNameA" ( _
      ByVal hWnd As Integer, ByVal lpClassName As StringBuilder, _
      ByVal nMaxCount As Integer) As Integer

  Private Const CSC_NAVIGATEFORWARD As Short = 1
  Private Const CSC_NAVIGATEBACK As Short = 2
  Private lopenflg As Boolean = False
  Private Const GW_HWNDNEXT As Short = 2
  Private Const GW_CHILD As Short = 5


#End Region

#Region "--- ウィンドウズフォームデザイナにより生成されたコード -----------------------------------------"


  Public Sub New()

    '
    ' Windows フォーム デザイナ サポートに必要です。
    '
    InitializeComponent()

  End Sub


  ''' <summary>
  ''' Takes the container's first child, then steps through its siblings until a class name trims to
  ''' "Shell Embedding", and returns that handle, or 0 when the sibling chain ends with no match.
  ''' The local hWnd only serves as a found flag.
  ''' </summary>
  Private Function GetBrowserWindow(ByRef hwndBrowserContainer As Integer) _
     As Integer
    'function for obtaining hwnd of TabWindowClass/Shell Embedding 
    Dim hwndTabWinClass As Integer
    Dim hWnd As Integer
    Dim lpClassName As New StringBuilder(255)
    hwndTabWinClass = GetWindow(hwndBrowserContainer, GW_CHILD)
    Do Until hWnd <> 0 Or hwndTabWinClass = 0
      GetClassName(hwndTabWinClass, lpClassName, 255)
      If hwndTabWinClass <> 0 Then
        GetClassName(hwndTabWinClass, lpClassName, 255)
        If Trim(lpClassName.ToString) = "Shell Embedding" Then
          hWnd = 1
          Exit Do
        End If
      End If
      hwndTabWinClass = GetWindow(hwndTabWinClass, GW_HWNDNEXT)
    Loop
    GetBrowserWindow = hwndTabWinClass
  End Function

  ''' <summary>
  ''' The search boxes share one pattern: focus setup on entry, funcStrFldA on each key with a move
  ''' to the next field when it returns True, and on leaving, when funcLostFocus returns True, the
  ''' list is rebuilt and its first match shown.
  ''' </summary>
  Private Sub TXT_SKey1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SKey1.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_SKey1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_SKey1.KeyPress
    If funcStrFldA(TXT_SKey1, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_SKey1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SKey1.LostFocus
    If funcLostFocus(TXT_SKey1, "") Then
      subListDisplay()
      subDisplay()
    End If
  End Sub
  Private Sub TXT_SKey2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SKey2.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_SKey2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_SKey2.KeyPress
    If funcStrFldA(TXT_SKey2, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_SKey2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SKey2.LostFocus
    If funcLostFocus(TXT_SKey2, "") Then
      subListDisplay()
      subDisplay()
    End If
  End Sub
  Private Sub LST_List_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_List.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub LST_List_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LST_List.KeyPress
    If funcStrFldA(LST_List, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub LST_List_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_List.LostFocus
    funcLostFocus(LST_List, "")
  End Sub
  ''' <summary>
  ''' Acts only while the list has focus, so SelectedIndex changes made in code by subListDisplay,
  ''' funcDataAdd and funcDataDel do not reload the record; those callers run subDisplay themselves.
  ''' </summary>
  Private Sub LST_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_List.SelectedIndexChanged
    If "LST_List" = Me.ActiveControl.Name Then
      If LST_List.Items.Count > 0 Then subDisplay()
    End If
  End Sub
  Private Sub CHK_SCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_SCheck.CheckedChanged
    ' Checked values set from code while another control has focus do not move focus on.
    If "CHK_SCheck" = Me.ActiveControl.Name Then
      subNextFldA(Nothing)
    End If
  End Sub
  Private Sub CHK_SCheck_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_SCheck.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub CHK_SCheck_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CHK_SCheck.KeyPress
    If funcStrFldA(CHK_SCheck, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub CHK_SCheck_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_SCheck.LostFocus
    If funcLostFocus(CHK_SCheck, "") Then
      subListDisplay()
      subDisplay()
    End If
  End Sub

#End Region

#Region "--- 処理 ----------------------------------------------------------------------------------------------"


  Private Sub TXT_KKey1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey1.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KKey1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KKey1.KeyPress
    If funcStrFldA(TXT_KKey1, e) Then subNextFldA(Nothing)
  End Sub
  ''' <summary>
  ''' Every K and E box saves the whole record when funcLostFocus returns True on leaving;
  ''' funcDataUpdate writes all columns at once.
  ''' </summary>
  Private Sub TXT_KKey1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey1.LostFocus
    If funcLostFocus(TXT_KKey1, "") Then funcUpdate()
  End Sub
  Private Sub TXT_KKey2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey2.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KKey2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KKey2.KeyPress
    If funcStrFldA(TXT_KKey2, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KKey2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey2.LostFocus
    ' The two name parts also make up the folder name, so after saving, funcFolderUpdate renames
    ' or creates the record folder to match.
    If funcLostFocus(TXT_KKey2, "") Then
      funcUpdate()
      funcFolderUpdate()
    End If
  End Sub
  Private Sub TXT_KKey3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey3.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KKey3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KKey3.KeyPress
    If funcStrFldA(TXT_KKey3, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KKey3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KKey3.LostFocus
    If funcLostFocus(TXT_KKey3, "") Then
      funcUpdate()
      funcFolderUpdate()
    End If
  End Sub
  Private Sub TXT_KData1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData1.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KData1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData1.KeyPress
    If funcStrFldA(TXT_KData1, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData1.LostFocus
    If funcLostFocus(TXT_KData1, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_KData2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData2.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KData2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData2.KeyPress
    If funcStrFldA(TXT_KData2, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData2.LostFocus
    If funcLostFocus(TXT_KData2, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_KData3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData3.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KData3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData3.KeyPress
    If funcStrFldA(TXT_KData3, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData3.LostFocus
    If funcLostFocus(TXT_KData3, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_KData4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData4.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KData4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData4.KeyPress
    If funcStrFldA(TXT_KData4, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData4.LostFocus
    If funcLostFocus(TXT_KData4, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_KData5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData5.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_KData5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData5.KeyPress
    ' Only this box uses funcStrFldB rather than funcStrFldA.
    If funcStrFldB(TXT_KData5, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData5.LostFocus
    If funcLostFocus(TXT_KData5, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_KData6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData6.GotFocus
    ' Only this date box calls subGotFocus with both flags True.
    subGotFocus(True, True, "")
  End Sub
  Private Sub TXT_KData6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_KData6.KeyPress
    If funcStrFldA(TXT_KData6, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_KData6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_KData6.LostFocus
    If funcLostFocus(TXT_KData6, "") Then
      ' A False result from ckf西暦日付 is the accepted case: the text is reformatted by func西暦編集1 and
      ' the record saved. True shows the date error with focus sent back to this box and clears
      ' Tag, which funcDataUpdate reads for お知らせ日.
      If ckf西暦日付(TXT_KData6.Text) = False Then
        TXT_KData6.Text = func西暦編集1(TXT_KData6.Text)
        funcUpdate()
      Else
        funcMsgBox("日付の入力に誤りがあります。", clBox警告, TXT_KData6)
        TXT_KData6.Tag = ""
      End If
    Else
      ' When funcLostFocus returns False the text is still reformatted, but nothing is saved.
      TXT_KData6.Text = func西暦編集1(TXT_KData6.Text)
    End If
  End Sub
  Private Sub TXT_EData1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData1.DoubleClick
    ' The lookup needs both postal code boxes filled; the record is saved whether or not it ran.
    If Trim(TXT_EData1.Text) <> "" And Trim(TXT_EData2.Text) <> "" Then
      subYubin()
    End If
    funcUpdate()
  End Sub
  Private Sub TXT_EData1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData1.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_EData1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_EData1.KeyPress
    If funcStrFldA(TXT_EData1, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_EData1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData1.LostFocus
    If funcLostFocus(TXT_EData1, "") Then
      ' The lookup runs before funcUpdate so an address filled in by subYubin goes out in the same
      ' update.
      If Trim(TXT_EData1.Text) <> "" And Trim(TXT_EData2.Text) <> "" Then
        subYubin()
      End If
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_EData2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData2.DoubleClick
    If Trim(TXT_EData1.Text) <> "" And Trim(TXT_EData2.Text) <> "" Then
      subYubin()
    End If
    funcUpdate()
  End Sub
  Private Sub TXT_EData2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData2.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_EData2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_EData2.KeyPress
    If funcStrFldA(TXT_EData2, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_EData2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData2.LostFocus
    If funcLostFocus(TXT_EData2, "") Then
      If Trim(TXT_EData1.Text) <> "" And Trim(TXT_EData2.Text) <> "" Then
        subYubin()
      End If
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_EData3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData3.DoubleClick
    If Trim(TXT_EData1.Text) <> "" And Trim(TXT_EData2.Text) <> "" Then
      subYubin()
    End If
    funcUpdate()
  End Sub
  Private Sub TXT_EData3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData3.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_EData3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_EData3.KeyPress
    If funcStrFldA(TXT_EData3, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_EData3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData3.LostFocus
    If funcLostFocus(TXT_EData3, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_EData4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData4.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_EData4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_EData4.KeyPress
    If funcStrFldA(TXT_EData4, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_EData4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData4.LostFocus
    If funcLostFocus(TXT_EData4, "") Then
      funcUpdate()
    End If
  End Sub
  Private Sub TXT_EData5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData5.GotFocus
    subGotFocus(False, False, "")
  End Sub
  Private Sub TXT_EData5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_EData5.KeyPress
    If funcStrFldA(TXT_EData5, e) Then subNextFldA(Nothing)
  End Sub
  Private Sub TXT_EData5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_EData5.LostFocus
    If funcLostFocus(TXT_EData5, "") Then
      funcUpdate()
    End If
  End Sub

  '↓↓＝＝[ Explore ]＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝
  Private Sub BTN_MyComputer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MyComputer.Click
    ' Shell namespace path handed to funcExplore as it stands.
    Dim lsPath As String = "::{20D04FE0-3AEA-1069-A2D8-08002B30309D}"
    funcExplore(lsPath)
  End Sub
  Private Sub BTN_MyDocuments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MyDocuments.Click
    Dim lsPath As String = "::{450D8FBA-AD25-11D0-98A8-0800361B1103}"
    funcExplore(lsPath)
  End Sub
  Private Sub BTN_Chenge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Chenge.Click
    ' Cycles &H702A, &H702B, &H702C, &H702D and back to &H702A; any other value restarts at
    ' &H702C. The new value is applied at once by subDispBrowser.
    Select Case llDispBrowser
      Case &H702A : llDispBrowser = &H702B
      Case &H702B : llDispBrowser = &H702C
      Case &H702C : llDispBrowser = &H702D
      Case &H702D : llDispBrowser = &H702A
      Case Else : llDispBrowser = &H702C
    End Select
    subDispBrowser()
  End Sub
#End Region

#Region "--- 追加／削除／更新処理 ------------------------------------------------------------------------------"
  '＝＝＝ 追加 ＝＝＝
  Private Sub BTN_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Add.Click
    ' funcDataAdd selects the new row from code, which SelectedIndexChanged ignores, so subDisplay
    ' is called here to load it.
    If funcMsgBox("データを追加します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = vbYes Then
      If funcDataAdd() Then
        subDisplay()
        subNextFldA(Nothing)
      End If
    Else
      subNextFldA(Nothing)
    End If
  End Sub
#End Region

#Region "--- フォーム制御 --------------------------------------------------------------------------------------"
  Private Sub FoFmgsys_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    If lbFormOpen = False Then
      lbFormOpen = True

      ' Lets pending window messages run so the form is drawn before the database work starts.
      Application.DoEvents()

      ' Without the database the form closes before any query runs.
      If File.Exists(lsAppFolder & "\Data.mdb") = False Then
        MsgBox("データベースが存在しません。")
        Me.Close()
        Exit Sub
      End If

      ' gsConnect is read by funcAdoConnect, so it has to be set before that call.
      gsConnect = "PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & lsAppFolder & "\Data.mdb;"
      If funcAdoConnect() = False Then
        MsgBox("データベースの接続に失敗しました。")
        Me.Close()
        Exit Sub
      End If

      ' The list comes first because subDisplay reads the ID at the selected index, which
      ' subListDisplay sets to 0 when rows exist.
      subListDisplay()
      subDisplay()

      subNextFldA(GRP_GroupBox)

    End If
  End Sub

  ''' <summary>
  ''' Drops the shared form and connection references held in goFormSubData, goFormData and
  ''' goConnect.
  ''' </summary>
  Private Sub FoFmgsys_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    '＝＝＝ Formの消去 ＝＝＝
    If goFormSubData Is Nothing Then
    Else
      goFormSubData = Nothing
    End If
    If goFormData Is Nothing Then
    Else
      goFormData = Nothing
    End If

    If goConnect Is Nothing Then
    Else
      goConnect = Nothing
    End If
  End Sub
  Private Sub FoFmgsys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    '＝＝＝ 初期化規定コード（編集禁止） ＝＝＝
    Dim lsTitle As String

    subDispClear(Me)
    lbFormOpen = False

    '★★★＝＝＝ Folderマスター ＝＝＝★★★

    '＝＝＝ フォルダー・フィル・パス等 ＝＝＝
    lsAppFolder = Application.StartupPath
    lsDataFolder = lsAppFolder & "\Data"

    If Directory.Exists(lsDataFolder) = False Then
      Directory.CreateDirectory(lsDataFolder)
    End If

    ' An empty or missing TITLE entry in FMGSYS.INI keeps the designer caption.
    lsTitle = Trim(funcIniGet("FORM", "TITLE", lsAppFolder & "\FMGSYS.INI"))
    If lsTitle = "" Then
    Else
      Me.Text = lsTitle
    End If

    ' Starting view value, with a blank page until a record is shown.
    llDispBrowser = &H702A
    lsTopFolder = "about:blank"
    WEB_Browser.Navigate("about:blank", False)
    ' Needed for DragEnter and DragDrop to be raised on the picture box.
    PIC_Picture.AllowDrop = True

    Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Loads the record at the selected list position into the edit boxes, the picture and the
  ''' browser, and makes sure its folder exists. With no selection, a failed query or no row, it
  ''' clears every field, disables PNL_Panel and blanks the browser instead.
  ''' </summary>
  Private Sub subDisplay()
    Dim loAdoNet As New ClAdoNet
    Dim lsSql As String
    Dim lbEof As Boolean
    Dim lsFolder As String = ""
    Dim lbNothing As Boolean = False

    Cursor.Current = Cursors.WaitCursor

    If LST_List.SelectedIndex >= 0 Then
      ' LST_Index holds the IDs in the same order as LST_List holds the names, so the same index
      ' gives the record's ID.
      subSetText(LAB_Id1, LST_Index.Items(LST_List.SelectedIndex), False)
      subSetText(LAB_Id2, LAB_Id1.Text, False)

      With loAdoNet
        lsSql = "SELECT * FROM TBL_管理情報"
        lsSql = lsSql & " WHERE ＩＤ=" & LAB_Id1.Text

        .propSQL = lsSql

        If .funcQuery(-1) Then
          If .propDBCount > 0 Then
            lbEof = False
            Do Until lbEof
              subSetText(TXT_KKey1, .ffldItem("管理番号"), False)
              subSetText(TXT_KKey2, .ffldItem("名称上段"), False)
              subSetText(TXT_KKey3, .ffldItem("名称下段"), False)

              ' The folder name is both name parts joined by a space, made full width and upper
              ' case, then "_" and the ID; for example "abc", "def" and ID 12 give full-width
              ' "ＡＢＣ" and "ＤＥＦ" followed by "_12".
              lsFolder = Trim(StrConv(Trim(TXT_KKey2.Text) & " " & Trim(TXT_KKey3.Text), VbStrConv.Wide Or VbStrConv.Uppercase, 0)) & "_" & LAB_Id1.Text

              lsUserFolder = lsDataFolder & "\" & lsFolder
              If Directory.Exists(lsUserFolder) = False Then
                Directory.CreateDirectory(lsUserFolder)
              End If

              subSetText(TXT_EData1, .ffldItem("郵便番号親"), False)
              subSetText(TXT_EData2, .ffldItem("郵便番号子"), False)
              subSetText(TXT_EData3, .ffldItem("住所"), False)
              subSetText(TXT_EData4, .ffldItem("番地"), False)
              subSetText(TXT_EData5, .ffldItem("肩書き"), False)

              subSetText(TXT_KData1, .ffldItem("電話番号"), False)
              subSetText(TXT_KData2, .ffldItem("ＦＡＸ番号"), False)
              subSetText(TXT_KData3, .ffldItem("メールアドレス"), False)
              subSetText(TXT_KData4, .ffldItem("ＵＲＬ"), False)

              ' 画像 holds only a file name, looked up inside the record folder. A blank name and a
              ' missing file both clear the picture and Tag, and Tag is what funcDataUpdate writes
              ' back to 画像, so a missing file also blanks the column on the next save.
              If Trim(.ffldItem("画像").ToString) = "" Then
                If Not PIC_Picture.Image Is Nothing Then
                  PIC_Picture.Image.Dispose()
                  PIC_Picture.Image = Nothing
                End If
                PIC_Picture.Tag = ""
              Else
                If File.Exists(lsUserFolder & "\" & Trim(.ffldItem("画像").ToString)) Then
                  subImageGet(PIC_Picture, lsUserFolder & "\" & Trim(.ffldItem("画像").ToString))
                  PIC_Picture.Tag = Trim(.ffldItem("画像").ToString)
                Else
                  If Not PIC_Picture.Image Is Nothing Then
                    PIC_Picture.Image.Dispose()
                    PIC_Picture.Image = Nothing
                  End If
                  PIC_Picture.Tag = ""
                End If
              End If

              subSetText(TXT_KData5, .ffldItem("備考"), False)
              ' Only the date box is set with the True flag; funcDataUpdate later takes お知らせ日 from
              ' its Tag.
              subSetText(TXT_KData6, func西暦編集1(.ffldItem("お知らせ日")), True)

              lbEof = .funcNext()
            Loop

            'フォルダーの登録処理
            PNL_Panel.Enabled = True
            ' lsTopFolder gets the bare folder name, which DocumentCompleted compares with the
            ' page title to disable Back at the top.
            lsTopFolder = lsFolder
            WEB_Browser.Navigate(lsUserFolder, False)
            Application.DoEvents()

          Else
            lbNothing = True
          End If
        Else
          lbNothing = True
        End If

      End With
    Else
      lbNothing = True
    End If

    ' The no-record path resets every field that the load path fills, so nothing from a previous
    ' record stays on screen.
    If lbNothing Then
      subSetText(LAB_Id1, "", False)
      subSetText(LAB_Id2, "", False)
      subSetText(TXT_KKey1, "", False)
      subSetText(TXT_KKey2, "", False)
      subSetText(TXT_KKey3, "", False)

      subSetText(TXT_EData1, "", False)
      subSetText(TXT_EData2, "", False)
      subSetText(TXT_EData3, "", False)
      subSetText(TXT_EData4, "", False)
      subSetText(TXT_EData5, "", False)

      subSetText(TXT_KData1, "", False)
      subSetText(TXT_KData2, "", False)
      subSetText(TXT_KData3, "", False)
      subSetText(TXT_KData4, "", False)
      If Not PIC_Picture.Image Is Nothing Then
        PIC_Picture.Image.Dispose()
        PIC_Picture.Image = Nothing
      End If
      PIC_Picture.Tag = ""
      subSetText(TXT_KData5, "", False)
      subSetText(TXT_KData6, "", True)

      PNL_Panel.Enabled = False
      lsTopFolder = "about:blank"
      Me.WEB_Browser.Navigate("about:blank", False)
      Application.DoEvents()
    End If

    If loAdoNet Is Nothing Then
    Else
      loAdoNet = Nothing
    End If
    Cursor.Current = Cursors.Default
  End Sub
  ''' <summary>
  ''' Rebuilds LST_List and LST_Index side by side. A COUNT query first tells an empty table from a
  ''' search with no hits: at zero rows no search runs and no message appears. Otherwise the search
  ''' boxes and the check box add filters joined with AND, rows come sorted by name then ID, and the
  ''' first one is selected.
  ''' </summary>
  Private Sub subListDisplay()
    Dim loAdoNet As New ClAdoNet
    Dim lsSql As String
    Dim lbEof As Boolean

    Dim ltSearchWhere As String
    Dim llKensuu As Integer

    Cursor.Current = Cursors.WaitCursor

    LST_List.Items.Clear()
    LST_Index.Items.Clear()
    With loAdoNet
      llKensuu = 0

      lsSql = "SELECT COUNT(*) AS 件数 FROM TBL_管理情報"
      .propSQL = lsSql
      If .funcQuery(-1) Then
        If .propDBCount > 0 Then
          lbEof = False
          Do Until lbEof
            llKensuu = funcLng(.ffldItem("件数"))
            lbEof = .funcNext()
          Loop
        End If
      End If

      If llKensuu = 0 Then
      Else

        ltSearchWhere = ""

        If Trim(TXT_SKey1.Text) <> "" Then
          If ltSearchWhere = "" Then
            ' Jet's StrConv mode 37 is the sum of the same three flags applied on the VB side (1
            ' upper case, 4 wide, 32 hiragana), so both sides are compared in one form.
            ltSearchWhere = ltSearchWhere & " WHERE StrConv(名称上段 & 名称下段,37) LIKE '%" & StrConv(Trim(TXT_SKey1.Text), VbStrConv.Uppercase Or VbStrConv.Wide Or VbStrConv.Hiragana, 0) & "%'"
          Else
            ltSearchWhere = ltSearchWhere & "   AND StrConv(名称上段 & 名称下段,37) LIKE '%" & StrConv(Trim(TXT_SKey1.Text), VbStrConv.Uppercase Or VbStrConv.Wide Or VbStrConv.Hiragana, 0) & "%'"
          End If
        End If

        If Trim(TXT_SKey2.Text) <> "" Then
          If ltSearchWhere = "" Then
            ' SKey2 may match any of three columns, so its three LIKE tests are grouped in
            ' parentheses before being ANDed with other filters; both sides are upper-cased and
            ' quotes doubled.
            ltSearchWhere = ltSearchWhere & " WHERE (StrConv(管理番号,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & "    OR StrConv(電話番号,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & "    OR StrConv(メールアドレス,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & ")"
          Else
            ltSearchWhere = ltSearchWhere & "   AND (StrConv(管理番号,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & "    OR StrConv(電話番号,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & "    OR StrConv(メールアドレス,1) LIKE '%" & Replace(StrConv(Trim(TXT_SKey2.Text), VbStrConv.Uppercase), "'", "''") & "%'"
            ltSearchWhere = ltSearchWhere & ")"
          End If
        End If

        If CHK_SCheck.Checked = True Then
          If ltSearchWhere = "" Then
            ' Keeps only rows whose お知らせ日 equals today as formatted by Jet into yyyymmdd.
            ltSearchWhere = ltSearchWhere & " WHERE お知らせ日=Format(Now(),'yyyymmdd')"
          Else
            ltSearchWhere = ltSearchWhere & "   AND お知らせ日=Format(Now(),'yyyymmdd')"
          End If
        End If

        ' 名称 joins the two trimmed name parts with one space, e.g. "abc" and "def" give "abc def";
        ' ORDER BY repeats that expression and adds ＩＤ so equal names keep a fixed order.
        lsSql = "SELECT *,Trim(名称上段) & ' ' & Trim(名称下段) AS 名称 FROM TBL_管理情報"
        lsSql = lsSql & ltSearchWhere
        lsSql = lsSql & " ORDER BY Trim(名称上段) & ' ' & Trim(名称下段),ＩＤ"
        .propSQL = lsSql

        If .funcQuery(-1) Then
          If .propDBCount > 0 Then
            lbEof = False
            Do Until lbEof
              LST_List.Items.Add(.ffldItem("名称"))
              LST_Index.Items.Add(.ffldItem("ＩＤ"))
              lbEof = .funcNext()
            Loop
          End If
        End If
      End If
    End With

    Cursor.Current = Cursors.Default
    ' Selecting from code does not trigger subDisplay while the list lacks focus, so callers run
    ' subDisplay after this.
    If LST_List.Items.Count > 0 Then
      LST_List.SelectedIndex = 0
    Else
      ' The no-match message shows only when the table itself has rows.
      If llKensuu = 0 Then
      Else
        funcMsgBox("該当するデータがありません。", clBox注意, TXT_SKey1)
      End If
    End If
    If loAdoNet Is Nothing Then
    Else
      loAdoNet = Nothing
    End If

  End Sub
  ''' <summary>
  ''' Called after every edit and picture change; returns True only when funcDataCheck and
  ''' funcDataUpdate both succeed.
  ''' </summary>
  Private Function funcUpdate() As Boolean
    funcUpdate = False
    If funcDataCheck() Then
      If funcDataUpdate() Then
        funcUpdate = True
      End If
    End If
  End Function
  Private Function funcDataCheck() As Boolean
    funcDataCheck = True
    Exit Function
  End Function
  ''' <summary>
  ''' Rewrites every column of the shown record from the form in one UPDATE keyed by LAB_Id1,
  ''' trimming each value and doubling single quotes so a name such as O'Neil stays inside its
  ''' literal. お知らせ日 is written as a number through funcLng of the date box's Tag; on failure a
  ''' warning appears with focus sent to TXT_KKey1.
  ''' </summary>
  Private Function funcDataUpdate() As Boolean
    funcDataUpdate = False
    If funcAdoExecSQL( _
          "UPDATE TBL_管理情報 SET " & _
          " 管理番号='" & Replace(Trim(TXT_KKey1.Text), "'", "''") & "'" & _
          ",名称上段='" & Replace(Trim(TXT_KKey2.Text), "'", "''") & "'" & _
          ",名称下段='" & Replace(Trim(TXT_KKey3.Text), "'", "''") & "'" & _
          ",郵便番号親='" & Replace(Trim(TXT_EData1.Text), "'", "''") & "'" & _
          ",郵便番号子='" & Replace(Trim(TXT_EData2.Text), "'", "''") & "'" & _
          ",住所='" & Replace(Trim(TXT_EData3.Text), "'", "''") & "'" & _
          ",番地='" & Replace(Trim(TXT_EData4.Text), "'", "''") & "'" & _
          ",肩書き='" & Replace(Trim(TXT_EData5.Text), "'", "''") & "'" & _
          ",電話番号='" & Replace(Trim(TXT_KData1.Text), "'", "''") & "'" & _
          ",ＦＡＸ番号='" & Replace(Trim(TXT_KData2.Text), "'", "''") & "'" & _
          ",メールアドレス='" & Replace(Trim(TXT_KData3.Text), "'", "''") & "'" & _
          ",ＵＲＬ='" & Replace(Trim(TXT_KData4.Text), "'", "''") & "'" & _
          ",画像='" & Replace(Trim(PIC_Picture.Tag), "'", "''") & "'" & _
          ",備考='" & Replace(Trim(TXT_KData5.Text), "'", "''") & "'" & _
          ",お知らせ日=" & funcLng(TXT_KData6.Tag) & _
          " WHERE ＩＤ=" & LAB_Id1.Text
          ) Then
      funcDataUpdate = True
    Else
      funcMsgBox("データ登録に失敗しました。", clBox警告, TXT_KKey1)
    End If
  End Function
  ''' <summary>
  ''' Keeps the record folder named after the current name parts. It finds the first folder in Data
  ''' whose name ends in "_" and the ID; with none it creates the new folder, and with one under an
  ''' old name it renames it, e.g. ID 7 renamed from "a" to "b" turns "Ａ_7" into "Ｂ_7". The browser
  ''' then returns to the folder and the list entry takes the new name.
  ''' </summary>
  Private Function funcFolderUpdate() As Boolean
    Dim liFileNo As Integer
    Dim lsFolder As String

    Dim lsFile As String = ""


    funcFolderUpdate = False

    ' The browser is moved off the folder before any rename, so it is not showing the folder while
    ' the name changes.
    lsTopFolder = "about:blank"
    WEB_Browser.Navigate("about:blank", False)
    Application.DoEvents()


    lsFolder = Trim(StrConv(Trim(TXT_KKey2.Text) & " " & Trim(TXT_KKey3.Text), VbStrConv.Wide Or VbStrConv.Uppercase, 0)) & "_" & LAB_Id1.Text

    lsUserFolder = lsDataFolder & "\" & lsFolder

    Try
      Dim lasFolder() As String
      ' The pattern matches only names ending in "_" plus this ID, e.g. "*_12" finds "ＡＢＣ_12" but
      ' not "ＡＢＣ_112".
      lasFolder = Directory.GetDirectories(lsDataFolder, "*_" & LAB_Id1.Text)

      ' Only the first match is used.
      For liFileNo = LBound(lasFolder) To UBound(lasFolder)
        lsFile = lasFolder(liFileNo)
        Exit For
      Next liFileNo

    Catch e As Exception
      ' An error while listing counts as no folder found, so a new one is created.
      lsFile = ""
    End Try

    If lsFile = "" Then
      Directory.CreateDirectory(lsUserFolder)
    Else
      ' When a folder under the new name already exists nothing is renamed and the old folder
      ' stays as it is.
      If Directory.Exists(lsUserFolder) Then
      Else
        My.Computer.FileSystem.RenameDirectory(lsFile, lsFolder)
      End If
    End If

    lsTopFolder = lsFolder
    WEB_Browser.Navigate(lsUserFolder, False)
    Application.DoEvents()

    ' The entry is replaced in place so the list matches without a reload; here the two parts are
    ' joined by a full-width space.
    LST_List.Items.Item(LST_List.SelectedIndex) = Trim(TXT_KKey2.Text) & "　" & Trim(TXT_KKey3.Text)

    Application.DoEvents()

  End Function
  ''' <summary>
  ''' Copies the chosen postal-code CSV to Yubin.csv in the same folder with a header line F1 to F15
  ''' added on top, then replaces every row of TBL_郵便番号 with that copy through Jet's Text driver.
  ''' The header names the 15 columns for the driver, and SELECT * lines them up with the table by
  ''' position.
  ''' </summary>
  Private Sub subYubinInport(ByVal hsFilename As String)
    Dim lsFolder As String
    Dim loSw As StreamWriter
    Dim loSr As StreamReader
    Dim lsReadRow As String
    Dim lsMsg As String

    If File.Exists(hsFilename) = False Then
      lsMsg = "郵便番号データ（ ken_all.csv ）が、存在しません。" _
            & vbCrLf _
            & vbCrLf _
            & "『 郵便番号検索サイト 』 より郵便番号データ（ ken_all.zip ）をダウンロードし" _
            & vbCrLf _
            & "任意の場所 へ 解凍 して下さい。" _
            & vbCrLf _
            & "解凍後の（ ken_all.csv ）を選択して下さい。" _
            & vbCrLf _
            & vbCrLf _
            & "※無くても郵便番号検索が出来ないだけで、操作は可能です。"
      funcMsgBox(lsMsg, clBox情報, Nothing)
    End If

    lsFolder = System.IO.Path.GetDirectoryName(hsFilename)

    ' The copy is written as Shift-JIS while the source is read with the system default encoding.
    loSw = New StreamWriter(lsFolder & "\Yubin.csv", False, System.Text.Encoding.GetEncoding("Shift-JIS"))
    loSw.WriteLine("F1,F2,F3,F4,F5,F6,F7,F8,F9,F10,F11,F12,F13,F14,F15")
    loSr = New StreamReader(hsFilename, System.Text.Encoding.Default)
    While loSr.Peek() >= 0
      lsReadRow = loSr.ReadLine()
      loSw.WriteLine(lsReadRow)
    End While
    loSr.Close()
    loSw.Close()

    ' The table is emptied before the insert, so a failed insert leaves it empty and shows the
    ' warning followed by the download hint.
    If funcAdoExecSQL("DELETE FROM TBL_郵便番号") Then
      If funcAdoExecSQL("INSERT INTO TBL_郵便番号 SELECT * FROM [Text;database=" & lsFolder & "].[Yubin.csv]") Then
        lsMsg = "郵便番号データを取込しました。"
        funcMsgBox(lsMsg, clBox情報, Nothing)
      Else
        lsMsg = "郵便番号データ（ ken_all.csv ）の取込に失敗しました。"
        funcMsgBox(lsMsg, clBox警告, Nothing)

        lsMsg = "『 郵便番号検索サイト 』 より郵便番号データ（ ken_all.zip ）をダウンロードし" _
              & vbCrLf _
              & "任意の場所 へ 解凍 して下さい。" _
              & vbCrLf _
              & "解凍後の（ ken_all.csv ）を選択して下さい。" _
              & vbCrLf _
              & vbCrLf _
              & "※無くても郵便番号検索が出来ないだけで、操作は可能です。"
        funcMsgBox(lsMsg, clBox情報, Nothing)
      End If
    Else
      lsMsg = "郵便番号データの削除に失敗しました。"
      funcMsgBox(lsMsg, clBox警告, Nothing)
    End If
  End Sub
  ''' <summary>
  ''' Finds the Shell Embedding child of the browser control and sends it WM_COMMAND with
  ''' llDispBrowser as wParam to switch the folder view. DocumentCompleted calls it after each page,
  ''' so the chosen view applies to every folder opened.
  ''' </summary>
  Private Sub subDispBrowser()
    Dim lhWnd As Integer = WEB_Browser.Handle.ToInt32

    Dim lhWndView As Integer

    Dim llMsg As Integer
    Dim lwParam As Integer
    Dim llParam As Long

    lhWndView = GetBrowserWindow(lhWnd)

    llMsg = &H111       'WM_COMMAND
    lwParam = llDispBrowser   'SHV_CHANGE_VIEW override default view using ShellViewType def in OleCtl.h
    llParam = 0         'S_OK should return S_OK (0)

    SendMessage(lhWndView, llMsg, lwParam, llParam)
  End Sub
  ''' <summary>
  ''' The postal code key is the two boxes joined, for example "123" and "4567" give "1234567". With
  ''' more than one match the user chooses in FoYubin. With no match the address stays as it is.
  ''' </summary>
  Private Sub subYubin()
    Dim loAdoNet As New ClAdoNet
    Dim lsSql As String
    Dim lbEof As Boolean
    Dim loCollection As New Microsoft.VisualBasic.Collection

    With loAdoNet
      lsSql = "SELECT * FROM QER_郵便番号"
      lsSql = lsSql & " WHERE 郵便番号='" & Replace(Trim(TXT_EData1.Text), "'", "''") & Replace(Trim(TXT_EData2.Text), "'", "''") & "'"
      lsSql = lsSql & " ORDER BY 都道府県,市町村区,地区"
      .propSQL = lsSql

      If .funcQuery(-1) Then
        If .propDBCount > 0 Then
          lbEof = False
          Do Until lbEof
            ' Each match becomes one string of the three address parts joined with no separator,
            ' in the query's order by 都道府県, 市町村区 and 地区.
            subColSet(loCollection, .ffldItem("都道府県") & .ffldItem("市町村区") & .ffldItem("地区"), loCollection.Count, Nothing)
            lbEof = .funcNext()
          Loop
        End If
      End If
    End With

    If loCollection.Count > 1 Then
      ' The choices go to FoYubin under 住所, and 選択 is cleared beforehand so an empty value after
      ' the form closes means nothing was chosen.
      subFormLet(loCollection, "住所", "")
      subFormLet("", "選択", "FoYubin")
      Call subNextForm(FoYubin, False)
      If funcFormGet("FoYubin", "選択") <> "" Then
        subSetText(TXT_EData3, funcFormGet("FoYubin", "選択"), False)
      End If
    ElseIf loCollection.Count = 1 Then
      ' A single match goes straight into TXT_EData3 from position 1 of the collection.
      subSetText(TXT_EData3, funcColGet(loCollection, Nothing, 1, Nothing), False)
    End If
    If loCollection Is Nothing Then
    Else
      loCollection = Nothing
    End If

    If loAdoNet Is Nothing Then
    Else
      loAdoNet = Nothing
    End If

  End Sub

  ''' <summary>
  ''' Inserts a row with the next ID and a placeholder 名称上段, then appends it to both lists and
  ''' selects it. The ID is MAX(ＩＤ)+1, e.g. with IDs up to 41 the new row gets 42; llNew stays 0,
  ''' and nothing is inserted, only when the MAX query fails.
  ''' </summary>
  Private Function funcDataAdd() As Boolean
    Dim loAdoNet As New ClAdoNet
    Dim lsSql As String
    Dim lbEof As Boolean
    Dim llNew As Integer

    funcDataAdd = False
    With loAdoNet
      llNew = 0

      lsSql = "SELECT MAX(ＩＤ) AS 最大 FROM TBL_管理情報"
      .propSQL = lsSql

      If .funcQuery(-1) Then
        If .propDBCount > 0 Then
          lbEof = False
          Do Until lbEof
            ' An aggregate query returns a single row, so this loop sets llNew once.
            llNew = funcLng(.ffldItem("最大")) + 1
            lbEof = .funcNext()
          Loop
        Else
          llNew = 1
        End If
      End If

      If llNew = 0 Then
      Else
        lsSql = "INSERT INTO TBL_管理情報 (ＩＤ,名称上段)" _
              & " SELECT " & llNew & ",'新規追加'"

        If funcAdoExecSQL(lsSql) Then
          ' Appending to both lists together keeps LST_Index aligned with LST_List.
          LST_List.Items.Add("新規追加")
          LST_Index.Items.Add(llNew)
          If LST_List.Items.Count > 0 Then
            LST_List.SelectedIndex = LST_List.Items.Count - 1
          Else
            LST_List.SelectedIndex = -1
          End If
          funcDataAdd = True
        Else
          funcMsgBox("データ登録に失敗しました。", clBox警告, TXT_SKey1)
        End If
      End If
    End With
    If loAdoNet Is Nothing Then
    Else
      loAdoNet = Nothing
    End If
  End Function
  Private Sub PIC_Picture_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PIC_Picture.DragDrop
    ' Only the first dropped file is used, and the record is then saved with the new image name.
    If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
      subImageCopy(e.Data.GetData(DataFormats.FileDrop)(0))
      funcUpdate()
    End If
  End Sub
  ''' <summary>
  ''' Copies the file into the record folder unless it already lives there (folders compared in
  ''' upper case), overwriting a file of the same name, then shows it and stores the bare file name
  ''' in Tag for funcDataUpdate. The image on display is disposed first.
  ''' </summary>
  Private Sub subImageCopy(ByRef hsFileName As String)
    If Trim(hsFileName) = "" Then
      Exit Sub
    End If
    Dim lsFileName As String
    Dim lsFolder As String
    lsFileName = System.IO.Path.GetFileName(hsFileName)
    lsFolder = System.IO.Path.GetDirectoryName(hsFileName)

    If lsFileName = "" Then
      Exit Sub
    End If
    If Not PIC_Picture.Image Is Nothing Then
      PIC_Picture.Image.Dispose()
      PIC_Picture.Image = Nothing
    End If

    If funcUCase(lsFolder) = funcUCase(lsUserFolder) Then
    Else
      System.IO.File.Copy(hsFileName, lsUserFolder & "\" & lsFileName, True)
    End If
    subImageGet(PIC_Picture, lsUserFolder & "\" & lsFileName)
    PIC_Picture.Tag = lsFileName
  End Sub
  ''' <summary>
  ''' Only file drops get the Copy effect; any other data leaves the effect unset, so no drop is
  ''' accepted for it.
  ''' </summary>
  Private Sub PIC_Picture_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PIC_Picture.DragEnter
    If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
      e.Effect = DragDropEffects.Copy
    End If
  End Sub
  ''' <summary>
  ''' Draws the loaded file onto a new bitmap of the same size and disposes the one read from disk,
  ''' so the picture box keeps no handle on the file; GDI+ holds a file open as long as a Bitmap
  ''' made from it lives. That lets funcFolderDel remove the folder and subImageCopy overwrite the
  ''' file.
  ''' </summary>
  Private Sub subImageGet(ByVal hoPictureBox As System.Windows.Forms.PictureBox, ByVal hsFilename As String)
    ' libgdiplus opens the file itself, past MONO_IOMAP, so it gets the system's own separator.
    Dim bmp0 As New Bitmap(hsFilename.Replace("\"c, IO.Path.DirectorySeparatorChar))
    Dim bmp1 As New Bitmap(bmp0.Width, bmp0.Height)
    Dim g1 As Graphics = Graphics.FromImage(bmp1)

    g1.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
    g1.DrawImage(bmp0, 0, 0, bmp0.Width, bmp0.Height)
    bmp0.Dispose()
    g1.Dispose()

    If Not hoPictureBox.Image Is Nothing Then hoPictureBox.Image.Dispose()
    hoPictureBox.Image = bmp1
  End Sub
  Private Sub BTN_Pictuer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Pictuer.Click
    Dim lsReadFile As String
    lsReadFile = funcFileGet("画像選択", _
                             "画像ファイル|*.bmp;*.jpg;*.jpeg;*.png|すべてのファイル|*.*", _
                             1, _
                             "::{450D8FBA-AD25-11D0-98A8-0800361B1103}")
    ' An empty result from funcFileGet means nothing was picked.
    If lsReadFile = "" Then
    Else
      subImageCopy(lsReadFile)
      funcUpdate()
    End If
  End Sub
  Private Sub BTN_Url_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Url.Click
    ' A blank URL box does nothing; otherwise the trimmed text goes to funcUrl.
    If Trim(funcStr(TXT_KData4.Text)) = "" Then
    Else
      funcUrl(Trim(funcStr(TXT_KData4.Text)))
    End If
  End Sub

  '＝＝＝ 削除 ＝＝＝
  Private Sub BTN_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Del.Click

    Dim lsMsg As String

    ' With an empty list nothing happens; with items but no selection the user is asked to choose
    ' one.
    If LST_List.Items.Count > 0 Then
      If LST_List.SelectedIndex >= 0 Then
        lsMsg = LST_List.Items(LST_List.SelectedIndex) & " を" & "削除します。" & vbCrLf & "よろしいですか？"
        If funcMsgBox(lsMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = vbYes Then
          If funcDataDel() Then
            subNextFldA(Nothing)
          End If
        End If
      Else
        lsMsg = "データを選択してください。"
        funcMsgBox(lsMsg, clBox警告, LST_List)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Deletes the record folder first and removes the row only when that worked, so a locked folder
  ''' leaves both in place. Both lists then drop the same index, and the selection stays at that
  ''' position or moves to the new last item, e.g. deleting index 4 of 5 selects index 3; an emptied
  ''' list clears the form and rebuilds it.
  ''' </summary>
  Private Function funcDataDel() As Boolean
    funcDataDel = False

    If funcFolderDel() Then
      lsTopFolder = "about:blank"
      WEB_Browser.Navigate("about:blank", False)
      Application.DoEvents()

      If funcAdoExecSQL("DELETE FROM TBL_管理情報" & " WHERE ＩＤ=" & LAB_Id1.Text) Then
        Dim llIdx As Integer
        llIdx = LST_List.SelectedIndex

        LST_List.Items.RemoveAt(llIdx)
        LST_Index.Items.RemoveAt(llIdx)
        If LST_List.Items.Count > 0 Then
          If llIdx > LST_List.Items.Count - 1 Then
            LST_List.SelectedIndex = LST_List.Items.Count - 1
          Else
            LST_List.SelectedIndex = llIdx
          End If
          subDisplay()
        Else
          subDispClear(Me)
          subListDisplay()
          subDisplay()
        End If
        funcDataDel = True
      End If
    End If

  End Function
  ''' <summary>
  ''' Deletes, with their contents, the folders in Data whose names end in "_" and the ID. The first
  ''' failure shows the error, stops the loop and makes the result False; an error while listing the
  ''' folders is swallowed and the result stays True.
  ''' </summary>
  Private Function funcFolderDel() As Boolean
    Dim lsFile As String = ""
    Dim lbErr As Boolean = False

    Try

      Dim lasFolder() As String
      lasFolder = Directory.GetDirectories(lsDataFolder, "*_" & LAB_Id1.Text)

      Dim liFileNo As Integer
      For liFileNo = LBound(lasFolder) To UBound(lasFolder)
        lsFile = lasFolder(liFileNo)

        Try
          If Directory.Exists(lsFile) Then
            Directory.Delete(lsFile, True)
          End If
        Catch e As Exception
          lbErr = True
          funcMsgBox("削除に失敗しました。" & vbCrLf & vbCrLf & "ファイルが使用中ではないか？確認して下さい。" & vbCrLf & vbCrLf & e.Message, clBox警告, Nothing)
          Exit For
        End Try

      Next liFileNo

    Catch e As Exception
    End Try

    funcFolderDel = Not lbErr
  End Function

  Private Sub BTN_ReSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_ReSearch.Click
    subListDisplay()
    subDisplay()
    ' Focus moves to TXT_SKey2 only when the search found rows.
    If LST_List.Items.Count > 0 Then
      subNextFldA(TXT_SKey2)
    Else
      subNextFldA(Nothing)
    End If
  End Sub


  Private Sub BTN_MyData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_MyData.Click
    funcExplore(lsDataFolder)
  End Sub

  Private Sub BTN_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Save.Click

    ' The screen title goes to FoData and 処理 is cleared first, so 復元 afterwards means a restore
    ' ran and the list must be rebuilt. When goConnect is Nothing on return the form closes.
    subFormLet(Me.Text, "画面名", "")

    subFormLet("", "処理", "FoData")
    Call subNextForm(FoData, False)

    If Not goConnect Is Nothing Then
      If funcFormGet("FoData", "処理") = "復元" Then
        '再表示
        subListDisplay()
        ' subListDisplay selects row 0 from code without loading it; with no rows subDisplay runs
        ' to clear the fields.
        If LST_List.Items.Count <= 0 Then
          subDisplay()
        End If
      End If

      Call subNextFldA(Nothing)
    Else
      Me.Close()
    End If

  End Sub

  Private Sub BTN_Yubin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Yubin.Click
    Dim lsReadFile As String
    ' An empty result means no file was picked, and no import runs.
    lsReadFile = funcFileGet("郵便番号選択(len_all.csv)", _
                             "郵便番号CSV(ken_all)|*.csv|すべてのファイル|*.*", _
                             1, _
                             "::{450D8FBA-AD25-11D0-98A8-0800361B1103}")
    If lsReadFile = "" Then
    Else
      subYubinInport(lsReadFile)
    End If
  End Sub


  Private Sub TAB_Control_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TAB_Control.Selecting
    ' Runs only when the tab control itself has focus, so tab changes made from code do not move
    ' focus.
    If "TAB_Control" = Me.ActiveControl.Name Then
      subNextFldA(Nothing)
    End If
  End Sub
  ''' <summary>
  ''' Returns True when the INI holds the accepted key, a key typed in now matches it, or no key was
  ''' given and the trial has not run out. The trial start date is written to the INI on the first
  ''' run; any non-empty wrong key fails at once, and comparing in upper case makes letter case
  ''' irrelevant.
  ''' </summary>
  Private Function funcLicense() As Boolean
    Dim lsLicense As String
    Dim lsTrialDate As String

    funcLicense = False

    lsLicense = funcIniGet("LISENCE", "KEY", Application.StartupPath & "\FMGSYS.INI")
    lsTrialDate = funcIniGet("LISENCE", "DATE", Application.StartupPath & "\FMGSYS.INI")
    If lsTrialDate = "" Then
      lsTrialDate = Format(Now, "yyyy/MM/dd")
      funcIniPut("LISENCE", "DATE", lsTrialDate, Application.StartupPath & "\FMGSYS.INI")
    End If

    If funcUCase(lsLicense) = "FILEMANAGEMENT" Then
    Else
      lsLicense = Trim(InputBox("ライセンスキーを入力して下さい。" & vbCrLf & vbCrLf & "試用期間（３０日）で使用される場合は、" & vbCrLf & "何も入力せずにＯＫボタンを押して下さい。" & vbCrLf & vbCrLf & "試用開始日:" & lsTrialDate, _
                            "ライセンスキー入力"))
      ' An accepted key is stored so later starts skip the prompt.
      If funcUCase(lsLicense) = "FILEMANAGEMENT" Then
        funcIniPut("LISENCE", "KEY", lsLicense, Application.StartupPath & "\FMGSYS.INI")
      End If
    End If

    If lsLicense <> "" And funcUCase(lsLicense) <> "FILEMANAGEMENT" Then
        MsgBox("ライセンスキーが間違っています。", MsgBoxStyle.Question, "ライセンスキー")
    Else
      ' Both dates become yyyyMMdd integers; the trial ends once the start date falls below today
      ' moved back 30 days by func日付増減, so a start 31 days ago fails and one 30 days ago still
      ' passes.
      If lsLicense = "" And funcInt(Format(funcDate(lsTrialDate), "yyyyMMdd")) < func日付増減(funcInt(Format(Now, "yyyyMMdd")), -30) Then
        MsgBox("試用期間（３０日）を過ぎています。", MsgBoxStyle.Question, "試用期間（３０日）")
      Else
        funcLicense = True
      End If
    End If
  End Function


  Private Sub FoFmgsys_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    ' Closes the form when funcLicense returns False.
    If Not funcLicense() Then
      Me.Close()
    End If
  End Sub

  Private Sub BTN_Top_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Top.Click
    Dim lsFolder As String

    ' lsTopFolder is set to the folder name so DocumentCompleted disables Back at the record
    ' folder and restarts the Back stack there.
    lsFolder = Trim(StrConv(Trim(TXT_KKey2.Text) & " " & Trim(TXT_KKey3.Text), VbStrConv.Wide Or VbStrConv.Uppercase, 0)) & "_" & LAB_Id1.Text

    lsTopFolder = lsFolder
    WEB_Browser.Navigate(lsUserFolder, False)
    Application.DoEvents()

  End Sub
  ''' <summary>
  ''' Creates a subfolder in the folder shown in LAB_Dir. Each listed forbidden character becomes
  ''' "_", e.g. "a/b:c" gives "a_b_c"; a blank answer creates nothing, and a failure only shows a
  ''' message.
  ''' </summary>
  Private Sub BTN_NewFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_NewFolder.Click
    Dim lsReply As String = ""

    lsReply = Trim(InputBox("新しくフォルダを、作成します。" & vbCrLf & "フォルダ名を入力して下さい。" & vbCrLf & vbCrLf & "\ / : ? "" < > | は使えません。", "フォルダ作成"))
    If Trim(lsReply) = "" Then
    Else
      lsReply = lsReply.Replace("\", "_")
      lsReply = lsReply.Replace("/", "_")
      lsReply = lsReply.Replace(":", "_")
      lsReply = lsReply.Replace("?", "_")
      lsReply = lsReply.Replace("""", "_")
      lsReply = lsReply.Replace("<", "_")
      lsReply = lsReply.Replace(">", "_")
      lsReply = lsReply.Replace("|", "_")
      Try
        Directory.CreateDirectory(LAB_Dir.Text & "\" & lsReply)
      Catch ex As Exception
        MsgBox("フォルダの作成に失敗しました。", clBox警告)
      End Try
    End If
  End Sub
  ''' <summary>
  ''' Navigates to the entry below the popped top of loNextFolder, e.g. a stack of the record
  ''' folder, then Sub, then Sub\Deep goes back to Sub.
  ''' </summary>
  Private Sub BTN_Back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Back.Click
    'remove last item from backstack
    loNextFolder.Remove(loNextFolder.Count)
    'point textbox to last item added to backstack
    LAB_Dir.Text = loNextFolder(loNextFolder.Count)
    WEB_Browser.Navigate(LAB_Dir.Text, False)
    Application.DoEvents()
  End Sub
  ''' <summary>
  ''' Keeps loNextFolder, a 1-based Collection of folder paths, in step with the browser. At the top
  ''' folder or a blank page Back is disabled and the stack restarts with only lsUserFolder.
  ''' Elsewhere, when LAB_Dir differs from the stack top, the top plus "\" and the page title is
  ''' pushed, e.g. top C:\Data\X with title Sub pushes C:\Data\X\Sub.
  ''' </summary>
  Private Sub WEB_Browser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WEB_Browser.DocumentCompleted
    'enable back button if title of page is something other than about:blank
    'or if webbrowser1.url is something other than about:blank
    If WEB_Browser.DocumentTitle = lsTopFolder Then
      BTN_Back.Enabled = False
    Else
      If WEB_Browser.Url.ToString = "about:blank" Or _
          WEB_Browser.Url.ToString = "" Then
        BTN_Back.Enabled = False
      Else
        BTN_Back.Enabled = True
      End If
    End If
    ' Each new page brings a fresh shell view, so the chosen view mode is sent again.
    subDispBrowser()
    If BTN_Back.Enabled = True Then
      If LAB_Dir.Text = loNextFolder(loNextFolder.Count).ToString Then
      Else
        loNextFolder.Add(loNextFolder(loNextFolder.Count) & "\" & WEB_Browser.DocumentTitle, loNextFolder.Count + 1)
        WEB_Browser.Tag = loNextFolder(loNextFolder.Count)
      End If
    Else
      If IsNothing(loNextFolder) = False Then
        loNextFolder = Nothing
        loNextFolder = New Collection
      End If
      loNextFolder.Add(lsUserFolder, loNextFolder.Count)
      WEB_Browser.Tag = loNextFolder(loNextFolder.Count)
    End If
  End Sub
  Private Sub WEB_Browser_EncryptionLevelChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WEB_Browser.EncryptionLevelChanged
  End Sub
  Private Sub WEB_Browser_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WEB_Browser.Navigated
  End Sub
  Private Sub WEB_Browser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WEB_Browser.Navigating
    If e.Url.ToString.Substring(0, 8) = "file:///" Then
      If LAB_Dir.Text = e.Url.ToString.Substring(8).Replace("/", "\") Then
      Else
        LAB_Dir.Text = e.Url.ToString.Substring(8).Replace("/", "\")
        e.Cancel = True
        WEB_Browser.Navigate(LAB_Dir.Text, False)
        Application.DoEvents()
      End If
    End If

  End Sub

#End Region

End Class
