''' <summary>
''' Test KFUN's helpers on draws written as spaced two-digit numbers or as runs of single digits,
''' comparing each returned value with a fixed expectation; e.g. F_totalHe gives 21 for "01 02 03 07
''' 08". Theories cover the prime check for a number and for its two-digit text, F_bju over a range
''' of second arguments, and per-lottery banding for lottery 1 against the others. SelectionHelpers
''' encodes buttons as characters, builds them with MakeButton, applies an S_ComSet_* call with a
''' mode and bounds, and reads the state back in the same code, so the before and after strings
''' compare directly.
''' </summary>
Public Class KfunTests
    Private ReadOnly k As New KFUN

    <Fact>
    Sub NumberAttributes_OfADraw()
        Const draw As String = "01 02 03 07 08"
        Assert.Equal({21, 3, 2, 7, 1, 1, 3, 3, 82}, {k.F_totalHe(draw), k.F_linkNum(draw), k.F_AC(draw, 1), k.F_Kuadu(draw, 1), k.F_scatter(draw, 1),
                     k.F_slant(draw, "02 04 05 06 09", 1), k.F_jianqu(draw, 0, 1), k.F_bju(draw, 5), k.F_WeiWeijihe(draw, 0, 1)})
    End Sub

    <Fact>
    Sub NumberAttributes_OfSingleDigits()
        Assert.Equal({7, 5, 5, 3, 11, 2, 17}, {k.F_Kuadu("3592", 2), k.F_AC("1237", 2), k.F_scatter("149", 2), k.F_slant("15", "29", 2),
                     k.F_jianqu("1372", 0, 2), k.F_bju("249", 6), k.F_WeiWeijihe("152", 0, 2)})
    End Sub

    <Fact>
    Sub NumberAttributes_UnitsDigitWrap_IncludingANegativeSum()
        Assert.Equal({1, 7, 4, 7}, {k.F_jianqu("1372", 1, 2), k.F_jianqu("05 03", 1, 1), k.F_WeiWeijihe("01 05 11", 1, 1), k.F_WeiWeijihe("152", 1, 2)})
    End Sub

    <Theory>
    <InlineData(0, 0)>
    <InlineData(1, 1)>
    <InlineData(2, 1)>
    <InlineData(7, 1)>
    <InlineData(9, 0)>
    <InlineData(11, 1)>
    Sub Prime_AsNumberAndAsText(ByVal n As Integer, ByVal prime As Integer)
        Assert.Equal(prime, k.F_zh_int(n))
        Assert.Equal(prime, k.F_zh_str(n.ToString("00")))
    End Sub

    <Fact>
    Sub NumberAttributes_EdgeRules()
        Assert.Equal(0, k.F_zh_str("ab"))
        Assert.Equal(0, k.F_linkNum("01 03 05"))
        Assert.Equal(0, k.F_AC("01 02 03", 1, 3))
        Assert.Equal(3, k.F_slant("01 05", "02 09 10", 1))
        Assert.Equal(9, k.F_slant("01 05 11", "02", 1))
    End Sub

    <Theory>
    <InlineData(1, 27)>
    <InlineData(2, 25)>
    <InlineData(3, 14)>
    <InlineData(4, 7)>
    <InlineData(5, 3)>
    <InlineData(7, 4)>
    Sub Bju_PoolBounds(ByVal kd As Integer, ByVal room As Integer)
        Assert.Equal(room, k.F_bju("02 05 09", kd))
    End Sub

    <Fact>
    Sub Sorting()
        Assert.Equal("02 07", k.F_sortstr("07 02 07", 1))
        Assert.Equal("027", k.F_sortstr("7207", 2))
        Dim r() As Integer = {5, 1, 4}
        k.F_SortDx_Int(r)
        Assert.Equal({1, 4, 5}, r)
        Assert.Equal({"02", "05", "07"}, k.F_SortDx_Str({"07", "02", "05"}))
        Assert.Equal({"a", "b"}, k.F_SortDx_Str({"b", "a"}))
    End Sub

    <Theory>
    <InlineData(1, 1, "3 0 2 0 0", 3, 2, 0, 1, 0, 0)>
    <InlineData(4, 2, "2 1 1 1 0", 1, 1, 1, 2, 1, 1)>
    Sub ChartBands_ForLot1AndTheOthers(ByVal lot As Integer, ByVal heZu As Integer, ByVal counts As String, ByVal empty As Integer,
                                       ByVal heart As Integer, ByVal symmetry As Integer, ByVal polymerize As Integer, ByVal boli As Integer, ByVal acss As Integer)
        Assert.Equal(heZu, k.F_heZu("04 05 06 07 08", lot))
        Assert.Equal(counts, String.Join(" ", CType(k.F_haoDuan("01 02 03 07 08", lot, 0), Integer())))
        Assert.Equal(empty, k.F_haoDuan("01 02 03 07 08", lot, 1))
        Assert.Equal({heart, symmetry, polymerize, boli, acss}, {k.F_ToHeart("01 02 03 04 05", lot), k.F_symmetry("01 02 03 04 05", lot),
                     k.F_Polymerize("01 02 03 10 11", lot), k.F_boli("01 02 03 07 08", "05 06 07 08 09", lot), k.F_Acss("01 04 07 10 11", "02 04 05 06 09", lot)})
    End Sub

    <Fact>
    Sub KillsPrizeDigitsAndNumerals()
        Assert.Equal("03 07 10 11", k.F_x5_kills("03 07", 4, 0))
        Assert.Equal("01 02 03 07", k.F_x5_kills("03 07", 4, 1))
        Assert.Equal("03 07", k.F_x5_kills("03 07 09", 2, 0))
        Assert.Equal({1, 0, -1}, {k.F_numYN("01 02", "02 05"), k.F_numYN("01 03", "02 05"), k.F_numYN("1", "02 05")})
        Assert.Equal("2010", k.F_StrN("a2010b"))
        Assert.Equal({"三", "十", "..."}, {k.F_TransCtR(3), k.F_TransCtR(10), k.F_TransCtR(11)})
        Assert.Equal({3, 0}, {k.F_TransCtN("三"), k.F_TransCtN("十")})
    End Sub

    'Patterns of buttons: . off, x on, o another colour (buttons); d/D disabled and h/H hidden, capital when on.
    <Theory>
    <InlineData("chk", 1, 1000, 1000, "..dh", "xxdh")>
    <InlineData("chk", 2, 1000, 1000, "x.DH", ".xDH")>
    <InlineData("chk", 0, 1000, 1000, "xDH", ".dh")>
    <InlineData("chk", 10, 1000, 1000, "x.", "x.")>
    <InlineData("chk", 1, 1, 2, "....", ".xx.")>
    <InlineData("rad", 1, 1000, 1000, ".dh", "xdH")>
    <InlineData("rad", 2, 1000, 1000, "xDh", ".DH")>
    <InlineData("rad", 0, 1000, 1000, "xD", ".d")>
    <InlineData("btn", 1, 1000, 1000, ".dh", "xdH")>
    <InlineData("btn", 2, 1000, 1000, "x.oD", ".xoD")>
    <InlineData("btn", 0, 0, 1, "oDx", ".dx")>
    Sub SelectionHelpers(ByVal kind As String, ByVal mode As Integer, ByVal start As Integer, ByVal length As Integer, ByVal before As String, ByVal after As String)
        Dim r = before.Select(Function(c) MakeButton(kind, c)).ToArray()
        Select Case kind
            Case "chk" : k.S_ComSet_Chk(r.Cast(Of CheckBox).ToArray(), mode, start, length)
            Case "rad" : k.S_ComSet_Rad(r.Cast(Of RadioButton).ToArray(), mode, start, length)
            Case Else : k.S_ComSet_Btn(r.Cast(Of Button).ToArray(), mode, start, length)
        End Select
        Assert.Equal(after, String.Concat(r.Select(Function(b)
                                                        Dim c As Char = If(b.Enabled, If(b.Visible, "."c, "h"c), "d"c)
                                                        Dim isOn = If(TypeOf b Is Button, b.BackColor = Color.HotPink, CType(b, Object).Checked)
                                                        If TypeOf b Is Button AndAlso b.BackColor = Color.Red Then Return "o"c
                                                        Return If(isOn, If(c = "."c, "x"c, Char.ToUpper(c)), c)
                                                    End Function)))
    End Sub

    Private Shared Function MakeButton(ByVal kind As String, ByVal c As Char) As ButtonBase
        Dim b As ButtonBase = If(kind = "chk", New CheckBox, If(kind = "rad", CType(New RadioButton, ButtonBase), New Button))
        Dim isOn = c = "x"c OrElse Char.IsUpper(c)
        If TypeOf b Is Button Then b.BackColor = If(c = "o"c, Color.Red, If(isOn, Color.HotPink, Color.WhiteSmoke)) Else CType(b, Object).Checked = isOn
        b.Enabled = "dD".IndexOf(c) < 0
        b.Visible = "hH".IndexOf(c) < 0
        Return b
    End Function

    <Fact>
    Sub ChkRC_MarksCheckedItems_AndEnablesTheReverseBoxOnlyWhileOneIs()
        Dim items() As Object = {New CheckBox With {.Checked = True}, New CheckBox}
        Dim rc As New CheckBox With {.Checked = True}
        k.S_ComSet_ChkRC(items, rc)
        Assert.Equal({Color.Red, Color.Black}, items.Select(Function(b) CType(b, CheckBox).ForeColor))
        Assert.True(rc.Enabled)
        items(0).Checked = False
        k.S_ComSet_ChkRC(items, rc)
        Assert.False(rc.Enabled Or rc.Checked)
    End Sub

    <Fact>
    Sub ClnLabAndCmb_ClearOnlyEnabledControlsWithinTheBounds()
        Dim labels() As Label = {New Label With {.Text = "a"}, New Label With {.Text = "b", .Enabled = False}, New Label With {.Text = "c"}}
        Dim combos() As ComboBox = {New ComboBox With {.Text = "a"}, New ComboBox With {.Text = "b", .Enabled = False}, New ComboBox With {.Text = "c"}}
        k.S_ComSet_ClnLab(labels, 0, 1)
        k.S_ComSet_Cmb(combos, 0, 1)
        Assert.Equal({"", "b", "c"}, labels.Select(Function(l) l.Text))
        Assert.Equal({"", "b", "c"}, combos.Select(Function(c) c.Text))
        k.S_ComSet_ClnLab(labels)
        Assert.Equal({"", "b", ""}, labels.Select(Function(l) l.Text))
    End Sub

    <Fact>
    Sub Delrepeat_RemovesDuplicateRows_AndRenumbersTheRest()
        Dim g As New DataGridView With {.AllowUserToAddRows = False, .ColumnCount = 3}
        For Each r In {"ab", "ab", "cd", "ab"}
            g.Rows.Add("9", r(0), r(1))
        Next
        k.S_Delrepeat_dgw(g)
        Assert.Equal({"1cd", "2ab"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Concat(r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
    End Sub

    <Fact>
    Sub ProductTables_LineUp()
        Dim full() As String = k.F_softFullName(), abbr() As String = k.F_lotAbbrevia()
        Assert.Equal({14, 13, 14, 14, 13}, {full.Length, abbr.Length, k.F_softVesionUpName().Length, k.F_windText().Length, k.F_dbQnum().Length})
        Assert.Equal("大亨N选5高级算号器", full(0))
        Assert.All(Enumerable.Range(0, 13), Sub(i) Assert.Equal("大亨" & abbr(i) & "高级算号器", full(i + 1)))
        Assert.Equal("kjs", k.F_softVesionUpName()(k.F_SN))
        Dim plain() As String = k.F_upDataUrl(0), options() As String = k.F_upDataUrl(1)
        Assert.Equal({Nothing, Nothing}, {plain(0), options(0)})
        Assert.Equal(plain(1), options(1))
        Assert.All(Enumerable.Range(2, 12), Sub(i) Assert.Equal(plain(i) & "?op=dcjb&num=zt", options(i)))
        Dim icons() As Icon = k.F_softIco()
        Assert.Equal(14, icons.Length)
        Assert.All(icons, Sub(ic) Assert.Equal(New Size(16, 16), ic.Size))
    End Sub
End Class
