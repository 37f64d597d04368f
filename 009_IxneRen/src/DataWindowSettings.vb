''' <summary>
''' Lets the user choose whether the data window is shown and which fields it lists, storing each
''' choice as a "1" or "0" string under its own key through General.GetKeyValue and
''' General.SetKeyValue. Load copies the stored values into the check boxes, Save writes every box
''' back and then calls Main.SetStatWindowFlags, and Close leaves storage untouched. Load and Save
''' must use the same key names, so a new field needs a matching line in both handlers.
''' </summary>
Public Class DataWindowSettings

    ''' <summary>
    ''' Only ever sets Checked to True, so a stored value other than "1" leaves the box as it
    ''' already is rather than clearing it. The second argument is the fallback used when no value
    ''' is stored.
    ''' </summary>
    Private Sub DataWindowSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The fallback here is an empty string, so the data window box stays unticked until "1"
        ' has been saved. Each field below falls back to "1" instead, so a missing dwVolume key,
        ' for example, still ticks chkVolume.
        If General.GetKeyValue("ShowDataWindow", "") = "1" Then chkShowDataWindow.Checked = True
        If General.GetKeyValue("dwDate", "1") = "1" Then chkDate.Checked = True
        If General.GetKeyValue("dwOpen", "1") = "1" Then chkOpen.Checked = True
        If General.GetKeyValue("dwHigh", "1") = "1" Then chkHigh.Checked = True
        If General.GetKeyValue("dwLow", "1") = "1" Then chkLow.Checked = True
        If General.GetKeyValue("dwClose", "1") = "1" Then chkClose.Checked = True
        If General.GetKeyValue("dwMedian", "1") = "1" Then chkMedian.Checked = True
        If General.GetKeyValue("dwVolume", "1") = "1" Then chkVolume.Checked = True
        If General.GetKeyValue("dwOI", "1") = "1" Then chkOI.Checked = True
        If General.GetKeyValue("dw52H", "1") = "1" Then chk52WeekHigh.Checked = True
        If General.GetKeyValue("dw52L", "1") = "1" Then chk52WeekLow.Checked = True
        If General.GetKeyValue("dw52HH", "1") = "1" Then chk52WeekHighHigh.Checked = True
        If General.GetKeyValue("dw52LL", "1") = "1" Then chk52WeekLowLow.Checked = True
        If General.GetKeyValue("dwATH", "1") = "1" Then chkATH.Checked = True
        If General.GetKeyValue("dwATL", "1") = "1" Then chkATL.Checked = True
        If General.GetKeyValue("dwATHH", "1") = "1" Then chkATHH.Checked = True
        If General.GetKeyValue("dwATLL", "1") = "1" Then chkATLL.Checked = True
    End Sub

    ''' <summary>
    ''' Writes "1" for a ticked box and "0" otherwise for all seventeen keys, so after one save
    ''' every key holds an explicit value and the Load fallbacks no longer apply.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If chkShowDataWindow.Checked = True Then
            General.SetKeyValue("ShowDataWindow", "1")
        Else
            General.SetKeyValue("ShowDataWindow", "0")
        End If
        If chkDate.Checked = True Then
            General.SetKeyValue("dwDate", "1")
        Else
            General.SetKeyValue("dwDate", "0")
        End If
        If chkOpen.Checked = True Then
            General.SetKeyValue("dwOpen", "1")
        Else
            General.SetKeyValue("dwOpen", "0")
        End If
        If chkHigh.Checked = True Then
            General.SetKeyValue("dwHigh", "1")
        Else
            General.SetKeyValue("dwHigh", "0")
        End If
        If chkLow.Checked = True Then
            General.SetKeyValue("dwLow", "1")
        Else
            General.SetKeyValue("dwLow", "0")
        End If
        If chkClose.Checked = True Then
            General.SetKeyValue("dwClose", "1")
        Else
            General.SetKeyValue("dwClose", "0")
        End If
        If chkMedian.Checked = True Then
            General.SetKeyValue("dwMedian", "1")
        Else
            General.SetKeyValue("dwMedian", "0")
        End If
        If chkVolume.Checked = True Then
            General.SetKeyValue("dwVolume", "1")
        Else
            General.SetKeyValue("dwVolume", "0")
        End If
        If chkOI.Checked = True Then
            General.SetKeyValue("dwOI", "1")
        Else
            General.SetKeyValue("dwOI", "0")
        End If
        If chk52WeekHigh.Checked = True Then
            General.SetKeyValue("dw52H", "1")
        Else
            General.SetKeyValue("dw52H", "0")
        End If
        If chk52WeekLow.Checked = True Then
            General.SetKeyValue("dw52L", "1")
        Else
            General.SetKeyValue("dw52L", "0")
        End If
        If chk52WeekHighHigh.Checked = True Then
            General.SetKeyValue("dw52HH", "1")
        Else
            General.SetKeyValue("dw52HH", "0")
        End If
        If chk52WeekLowLow.Checked = True Then
            General.SetKeyValue("dw52LL", "1")
        Else
            General.SetKeyValue("dw52LL", "0")
        End If

        If chkATH.Checked = True Then
            General.SetKeyValue("dwATH", "1")
        Else
            General.SetKeyValue("dwATH", "0")
        End If

        If chkATL.Checked = True Then
            General.SetKeyValue("dwATL", "1")
        Else
            General.SetKeyValue("dwATL", "0")
        End If

        If chkATHH.Checked = True Then
            General.SetKeyValue("dwATHH", "1")
        Else
            General.SetKeyValue("dwATHH", "0")
        End If

        If chkATLL.Checked = True Then
            General.SetKeyValue("dwATLL", "1")
        Else
            General.SetKeyValue("dwATLL", "0")
        End If

        ' Called only after every key has been written, so anything it reads from these keys sees
        ' the new values rather than the old ones.
        Main.SetStatWindowFlags()
        ' Setting DialogResult closes the form when it was opened with ShowDialog and reports OK
        ' to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Returns Cancel without writing any key, so changes to the boxes are discarded and the stored
    ''' settings keep their previous values.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
