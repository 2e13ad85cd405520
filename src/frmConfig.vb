''' <summary>
''' Settings dialog for display toggles and three pad-button assignments. On load it builds the
''' button value table, fills the combos and shows oConfig. OK copies the controls into oConfig and
''' saves them to the ini file. Cancel closes without touching oConfig.
''' </summary>
Public Class frmConfig

    Private aButtonStr() As String = {"ボタン1/Zキー", "ボタン2/Xキー", "ボタン3/Cキー", "ボタン4/Aキー", "ボタン5/Sキー", "ボタン6/Dキー", "ボタン7/Qキー", "ボタン8/Wキー"}
    ''' <summary>
    ''' Bit value for each combo entry, in the same order as aButtonStr.
    ''' </summary>
    Private aButtonVal(7) As Integer

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' Must run before SetItem, because ValueToIndex searches aButtonVal.
        SetButtonValue()
        SetComboText()
        SetItem()

    End Sub

    Sub SetItem()

        ' Only a stored 1 shows as checked; any other value shows unchecked.
        If oConfig.ShowFPS = 1 Then
            chkShowFPS.Checked = True
        Else
            chkShowFPS.Checked = False
        End If
        If oConfig.AutoBomb = 1 Then
            chkAutoBomb.Checked = True
        Else
            chkAutoBomb.Checked = False
        End If
        If oConfig.ShowHit = 1 Then
            chkShowHit.Checked = True
        Else
            chkShowHit.Checked = False
        End If

        cboChange.SelectedIndex = ValueToIndex(oConfig.ChangeButton)
        cboBomb.SelectedIndex = ValueToIndex(oConfig.BombButton)
        cboBurst.SelectedIndex = ValueToIndex(oConfig.MagicButton)

    End Sub

    Sub SetConfig()

        If chkShowFPS.Checked = True Then
            oConfig.ShowFPS = 1
        Else
            oConfig.ShowFPS = 0
        End If

        If chkAutoBomb.Checked = True Then
            oConfig.AutoBomb = 1
        Else
            oConfig.AutoBomb = 0
        End If

        If chkShowHit.Checked = True Then
            oConfig.ShowHit = 1
        Else
            oConfig.ShowHit = 0
        End If

        ' The combos always hold an index from 0 to 7 set by SetItem, so this lookup stays in
        ' range.
        oConfig.ChangeButton = aButtonVal(cboChange.SelectedIndex)

        oConfig.BombButton = aButtonVal(cboBomb.SelectedIndex)

        oConfig.MagicButton = aButtonVal(cboBurst.SelectedIndex)

    End Sub

    Sub SetComboText()

        Dim i As Integer

        cboChange.Items.Clear()
        For i = 0 To 7
            cboChange.Items.Add(aButtonStr(i))
        Next

        cboBomb.Items.Clear()
        For i = 0 To 7
            cboBomb.Items.Add(aButtonStr(i))
        Next

        cboBurst.Items.Clear()
        For i = 0 To 7
            cboBurst.Items.Add(aButtonStr(i))
        Next

    End Sub

    Sub SetButtonValue()
        ' Each value is a single bit, tested against the joypad state with And in Girl.MoveGirl.
        aButtonVal(0) = 16
        aButtonVal(1) = 32
        aButtonVal(2) = 64
        aButtonVal(3) = 128
        aButtonVal(4) = 256
        aButtonVal(5) = 512
        aButtonVal(6) = 1024
        aButtonVal(7) = 2048
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        SetConfig()

        WriteIni("yuusyano.ini")

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Function ValueToIndex(ByVal pValue As Integer) As Integer

        Dim i As Integer

        ' Nothing makes this 0, so an unknown stored value selects the first button.
        ValueToIndex = Nothing


        For i = 0 To 7
            If pValue = aButtonVal(i) Then
                ValueToIndex = i
                Exit For
            End If
        Next i


    End Function
End Class
