''' <summary>
''' Settings dialog that shows and edits the courseware window's size mode (normal "n", maximized
''' "m", user "u"), its user width and height, and its screen position code "0" to "4". Load copies
''' the shared CoursewareSizeType, CoursewareWidth, CoursewareHeight and CoursewareLocType into the
''' controls. Each change handler writes back to those shared values and calls SetCoursewareSize
''' with the current mode, size strings and position. Setting Checked in code raises the same
''' CheckedChanged handlers as a click, so loading the form also calls SetCoursewareSize. The
''' picture-box button swaps images on mouse events and closes the dialog on release.
''' </summary>
Public Class SettingForm
    Private Sub SettingForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CoursewareWidthTooSmall.Visible = False
        CoursewareHeightTooSmall.Visible = False
        ' Trim applied to an Integer converts it to a String, so the resolution can be joined into
        ' the label text.
        DisplaySizeLbl.Text = "現在お使いのディスプレイの解像度：幅" + Trim(Screen.PrimaryScreen.Bounds.Width) + "ピクセル・高さ" + Trim(Screen.PrimaryScreen.Bounds.Height) + "ピクセル"
        Me.AutoSize = True
        If CoursewareSizeType.Equals("m") Then
            max_courseware_size.Checked = True
            normal_courseware_size.Checked = False
            user_courseware_size.Checked = False
            UserCoursewareWidth.Text = ""
            UserCoursewareHeight.Text = ""
            ' Checking CenterRB here runs CenterRB_CheckedChanged, which sets CoursewareLocType to
            ' "0" before the position block below reads it.
            CenterRB.Checked = True
            ' Maximized mode has no position to choose, so the position group is disabled.
            LocGB.Enabled = False
        ElseIf CoursewareSizeType.Equals("u") Then
            ' Str puts a leading space before a positive number, and Trim removes it. The texts
            ' are filled before user_courseware_size is checked, so the TextChanged handlers skip
            ' their checks at this point.
            UserCoursewareWidth.Text = Trim(Str(CoursewareWidth))
            UserCoursewareHeight.Text = Trim(Str(CoursewareHeight))
            max_courseware_size.Checked = False
            normal_courseware_size.Checked = False
            ' This raises user_courseware_size_CheckedChanged, which can replace a stored width
            ' below 1024 or height below 768 with the working-area size.
            user_courseware_size.Checked = True
            LocGB.Enabled = True
        Else
            max_courseware_size.Checked = False
            normal_courseware_size.Checked = True
            user_courseware_size.Checked = False
            UserCoursewareWidth.Text = ""
            UserCoursewareHeight.Text = ""
            LocGB.Enabled = True
        End If

        '表示位置
        If CoursewareLocType.Equals("0") Then  '中央
            CenterRB.Checked = True
        ElseIf CoursewareLocType.Equals("1") Then  '左上
            LeftTopRB.Checked = True
        ElseIf CoursewareLocType.Equals("2") Then  '右上
            RightTopRB.Checked = True
        ElseIf CoursewareLocType.Equals("3") Then  '左下
            LeftBottomRB.Checked = True
        ElseIf CoursewareLocType.Equals("4") Then  '右下
            RightBottomRB.Checked = True
        Else
            CenterRB.Checked = True
        End If

    End Sub

    Private Sub UserCoursewareWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserCoursewareWidth.TextChanged
        If user_courseware_size.Checked = True Then
            ' The warning shows only when the value is below both the working-area width and 1024.
            ' With a 1366 working area, 900 warns and is not saved, while 1100 is saved. With an
            ' 800 working area, 900 is saved. Val returns 0 for non-numeric text, so that text
            ' warns.
            If Val(UserCoursewareWidth.Text) < Screen.PrimaryScreen.WorkingArea.Width And Val(UserCoursewareWidth.Text) < 1024 Then
                CoursewareWidthTooSmall.Visible = True
            Else
                CoursewareWidthTooSmall.Visible = False
                ' Only the width comes from the box. The height is the stored CoursewareHeight,
                ' turned into a string by Trim.
                SetCoursewareSize("u", Trim(UserCoursewareWidth.Text), Trim(CoursewareHeight), CoursewareLocType)
            End If
        End If
    End Sub

    Private Sub UserCoursewareHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserCoursewareHeight.TextChanged
        If user_courseware_size.Checked = True Then
            ' This uses the same rule as the width, with 768 and the working-area height.
            If Val(UserCoursewareHeight.Text) < Screen.PrimaryScreen.WorkingArea.Height And Val(UserCoursewareHeight.Text) < 768 Then
                CoursewareHeightTooSmall.Visible = True
            Else
                CoursewareHeightTooSmall.Visible = False
                SetCoursewareSize("u", Trim(CoursewareWidth), Trim(UserCoursewareHeight.Text), CoursewareLocType)
            End If
        End If
    End Sub

    Private Sub normal_courseware_size_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles normal_courseware_size.CheckedChanged
        If normal_courseware_size.Checked = True Then
            UserCoursewareWidth.Enabled = False
            UserCoursewareHeight.Enabled = False
            CoursewareSizeType = "n"

            ' Normal mode passes empty width and height strings. The stored pixel values are kept
            ' for a later switch back to user mode.
            SetCoursewareSize("n", "", "", CoursewareLocType)
        End If
    End Sub

    Private Sub max_courseware_size_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles max_courseware_size.CheckedChanged
        If max_courseware_size.Checked = True Then
            UserCoursewareWidth.Enabled = False
            UserCoursewareHeight.Enabled = False
            CoursewareSizeType = "m"

            ' Maximized mode also passes empty size strings.
            SetCoursewareSize("m", "", "", CoursewareLocType)

        End If
    End Sub

    Private Sub user_courseware_size_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles user_courseware_size.CheckedChanged
        If user_courseware_size.Checked = True Then
            UserCoursewareWidth.Enabled = True
            UserCoursewareHeight.Enabled = True
            CoursewareSizeType = "u"

            ' A stored width below 1024, including 0, is replaced by the working-area width so the
            ' box starts with a usable value.
            If CoursewareWidth >= 1024 Then
                UserCoursewareWidth.Text = Trim(Str(CoursewareWidth))
            Else
                ' Assigning the Integer to Text relies on implicit conversion to String.
                UserCoursewareWidth.Text = Screen.PrimaryScreen.WorkingArea.Width
                CoursewareWidth = Screen.PrimaryScreen.WorkingArea.Width
            End If

            If CoursewareHeight >= 768 Then
                UserCoursewareHeight.Text = Trim(Str(CoursewareHeight))
            Else
                UserCoursewareHeight.Text = Screen.PrimaryScreen.WorkingArea.Height
                CoursewareHeight = Screen.PrimaryScreen.WorkingArea.Height
            End If

            ' This saves the values that were just settled, so switching to user mode takes effect
            ' without any typing.
            SetCoursewareSize("u", Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)

        End If
    End Sub

    Private Sub CenterRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterRB.CheckedChanged
        ' CheckedChanged also fires when a button is cleared, so this runs both when centre is
        ' chosen and when it is left.
        CoursewareLocType = "0"
        SetCoursewareSize(CoursewareSizeType, Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)
    End Sub

    Private Sub LeftTopRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftTopRB.CheckedChanged
        CoursewareLocType = "1"
        SetCoursewareSize(CoursewareSizeType, Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)
    End Sub

    Private Sub RightTopRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightTopRB.CheckedChanged
        CoursewareLocType = "2"
        SetCoursewareSize(CoursewareSizeType, Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)
    End Sub

    Private Sub LeftBottomRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftBottomRB.CheckedChanged
        CoursewareLocType = "3"
        SetCoursewareSize(CoursewareSizeType, Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)
    End Sub

    Private Sub RightBottomRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightBottomRB.CheckedChanged
        CoursewareLocType = "4"
        SetCoursewareSize(CoursewareSizeType, Trim(CoursewareWidth), Trim(CoursewareHeight), CoursewareLocType)
    End Sub

    Private Sub goCoverBtnPB_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goCoverBtnPB.MouseHover
        ' MouseHover and MouseEnter both set the same hover image.
        goCoverBtnPB.Image = My.Resources.goCoverOver
    End Sub

    Private Sub goCoverBtnPB_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goCoverBtnPB.MouseEnter
        goCoverBtnPB.Image = My.Resources.goCoverOver
    End Sub

    Private Sub goCoverBtnPB_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goCoverBtnPB.MouseLeave
        goCoverBtnPB.Image = My.Resources.goCover
    End Sub

    Private Sub goCoverBtnPB_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles goCoverBtnPB.MouseDown
        goCoverBtnPB.Image = My.Resources.goCoverDown
    End Sub

    Private Sub goCoverBtnPB_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles goCoverBtnPB.MouseUp
        goCoverBtnPB.Image = My.Resources.goCoverOver

        ' Closing happens on mouse release, after the image has reverted to the hover state.
        Me.Close()
    End Sub
End Class
