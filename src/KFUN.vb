' Supplies the helpers of a number-pick calculator: fixed tables indexed by game slot, statistics
' over a pick, and WinForms helpers that check, toggle or clear arrays of controls. A pick is
' either space-separated two-digit numbers such as "01 05 09" (usually kd or lot 1) or a run of
' single digits such as "159" (kd 2). The statistics read the numbers with Mid at 1-based offsets
' stepping 3, converting each with Val, so a missing space shifts every later value. The class has
' no fields, so calls can come in any order; F_Acss builds on F_AC, F_slant and F_scatter, and the
' bucketing functions reduce a measure to a category code of 0 to 2 or 0 to 4. No function
' declares a return type, so each returns Object and callers rely on late-bound conversion.
Imports System.Data.OleDb
Public Class KFUN
#Region "调用中文名函数，转成小写,中文名暂时不用，备用"
    Public Function F_SN()
        Return 4
    End Function
    ''' <summary>
    ''' Returns a 14-entry table indexed 0 to 13; every F_H_ table below has the same length, so one
    ''' slot index fits them all.
    ''' </summary>
    Public Function F_H_strd()
        Dim H_strd(13) As String
        H_strd(0) = "HUAD"
        H_strd(1) = "FXBQ"
        H_strd(2) = "SHAI"
        H_strd(3) = "DONG"
        H_strd(4) = "QWER"
        H_strd(5) = "HLCN"
        H_strd(6) = "TEEF"
        H_strd(7) = "BEJN"
        H_strd(8) = "TJIN"
        H_strd(9) = "HUBE"
        H_strd(10) = "SANX"
        H_strd(11) = "QWGX"
        H_strd(12) = "NILN"
        H_strd(13) = "HBEI"
        Return H_strd  '大写数组
    End Function
    Public Function F_H_strH()
        Dim H_strH(13) As String
        H_strH(0) = "CHINA"
        H_strH(1) = "MHIXF"
        H_strH(2) = "SOBHI"
        H_strH(3) = "GDON"
        H_strH(4) = "TTF"
        H_strH(5) = "DLCPS"
        H_strH(6) = "TETF"
        H_strH(7) = "PEKIN"
        H_strH(8) = "WGYH"
        H_strH(9) = "HRYJ"
        H_strH(10) = "XIAN"
        H_strH(11) = "KGX"
        H_strH(12) = "KNIN"
        H_strH(13) = "CHBEI"
        Return H_strH  '大写英文了
    End Function
    Public Function F_H_strONE()
        Dim H_strONE(13) As String
        H_strONE(0) = "kn5scl"
        H_strONE(1) = "kxf5scv"
        H_strONE(2) = "shefd"
        H_strONE(3) = "kgdwxu"
        H_strONE(4) = "ttfkillq"
        H_strONE(5) = "ksslwp"
        H_strONE(6) = "sscallq"
        H_strONE(7) = "ssckeysq"
        H_strONE(8) = "jxvbfhsfq"
        H_strONE(9) = "gsywet"
        H_strONE(10) = "kdrj"
        H_strONE(11) = "mdytodfh"
        H_strONE(12) = "dhjfsush"
        H_strONE(13) = "fjeary"
        Return H_strONE
    End Function
    Public Function F_H_strTWO()
        Dim H_strTWO(13) As String
        H_strTWO(0) = "kn5sck"
        H_strTWO(1) = "kxf5scb"
        H_strTWO(2) = "sheff"
        H_strTWO(3) = "kgdwxi"
        H_strTWO(4) = "ttfkillw"
        H_strTWO(5) = "ksslwl"
        H_strTWO(6) = "sscalle"
        H_strTWO(7) = "ssckeyse"
        H_strTWO(8) = "jxvbfhsfe"
        H_strTWO(9) = "csdywyj"
        H_strTWO(10) = "mfikkdf"
        H_strTWO(11) = "dgaeytikl"
        H_strTWO(12) = "meyrkjdg"
        H_strTWO(13) = "dtsuetj"
        Return H_strTWO
    End Function
    Public Function F_H_strTHR()
        Dim H_strTHR(13) As String
        H_strTHR(0) = "kn5scj"
        H_strTHR(1) = "kxf5scn"
        H_strTHR(2) = "shefg"
        H_strTHR(3) = "kgdwxo"
        H_strTHR(4) = "ttfkille"
        H_strTHR(5) = "ksslwm"
        H_strTHR(6) = "sscallt"
        H_strTHR(7) = "ssckeyst"
        H_strTHR(8) = "jxvbfhsft"
        H_strTHR(9) = "chajrtgihdh"
        H_strTHR(10) = "dhsyndfdb"
        H_strTHR(11) = "ouseghhs"
        H_strTHR(12) = "sreh"
        H_strTHR(13) = "zewetfdgdc"
        Return H_strTHR
    End Function
    Public Function F_H_strFOR()
        Dim H_strFOR(13) As String
        H_strFOR(0) = "kn5sch"
        H_strFOR(1) = "kxf5scm"
        H_strFOR(2) = "shefh"
        H_strFOR(3) = "kgdwxp"
        H_strFOR(4) = "ttfkillr"
        H_strFOR(5) = "ksslwn"
        H_strFOR(6) = "sscallu"
        H_strFOR(7) = "ssckeysu"
        H_strFOR(8) = "jxvbfhsfu"
        H_strFOR(9) = "bgtgdag"
        H_strFOR(10) = "bastywuseh"
        H_strFOR(11) = "rydwetehsdg"
        H_strFOR(12) = "wehgdgd"
        H_strFOR(13) = "jrhghsdg"
        Return H_strFOR
    End Function
    Public Function F_H_sONE()
        Dim H_sONE(13) As String
        H_sONE(0) = "knfs"
        H_sONE(1) = "kxnfs"
        H_sONE(2) = "kshtc"
        H_sONE(3) = "kgda"
        H_sONE(4) = "ttfq"
        H_sONE(5) = "rsslw"
        H_sONE(6) = "ksalla"
        H_sONE(7) = "ktznxa"
        H_sONE(8) = "hjafta"
        H_sONE(9) = "reytrj"
        H_sONE(10) = "pteghf"
        H_sONE(11) = "djdftaehds"
        H_sONE(12) = "eqwergsfg"
        H_sONE(13) = "lkhdf"
        Return H_sONE
    End Function
    Public Function F_H_sTWO()
        Dim H_sTWO(13) As String
        H_sTWO(0) = "knfd"
        H_sTWO(1) = "kxnfd"
        H_sTWO(2) = "kshtv"
        H_sTWO(3) = "kgdb"
        H_sTWO(4) = "ttfw"
        H_sTWO(5) = "rssld"
        H_sTWO(6) = "ksallb"
        H_sTWO(7) = "ktznxb"
        H_sTWO(8) = "hjaftb"
        H_sTWO(9) = "gwgehjsd"
        H_sTWO(10) = "potndg"
        H_sTWO(11) = "bwsefgjgd"
        H_sTWO(12) = "dgfurehrf"
        H_sTWO(13) = "afgst"
        Return H_sTWO
    End Function
    Public Function F_H_sTHR()
        Dim H_sTHR(13) As String
        H_sTHR(0) = "knff"
        H_sTHR(1) = "kxnff"
        H_sTHR(2) = "kshtb"
        H_sTHR(3) = "kgdc"
        H_sTHR(4) = "ttfe"
        H_sTHR(5) = "rsslv"
        H_sTHR(6) = "ksallc"
        H_sTHR(7) = "ktznxc"
        H_sTHR(8) = "hjaftc"
        H_sTHR(9) = "dgewrydfjnsd"
        H_sTHR(10) = "dsgfbdnbdv"
        H_sTHR(11) = "lftyeyjfgds"
        H_sTHR(12) = "vfwgdhd"
        H_sTHR(13) = "dxwrtergsfs"
        Return H_sTHR
    End Function
    Public Function F_H_sFOR()
        Dim H_sFOR(13) As String
        H_sFOR(0) = "knfg"
        H_sFOR(1) = "kxnfg"
        H_sFOR(2) = "kshtn"
        H_sFOR(3) = "kgdd"
        H_sFOR(4) = "ttfr"
        H_sFOR(5) = "rsslg"
        H_sFOR(6) = "ksalld"
        H_sFOR(7) = "ktznxd"
        H_sFOR(8) = "hjaftd"
        H_sFOR(9) = "dsghsdgs"
        H_sFOR(10) = "sgsddfnbsdg"
        H_sFOR(11) = "ldfhhdh"
        H_sFOR(12) = "jetrnbsdg"
        H_sFOR(13) = "sdgdrtgegh"
        Return H_sFOR
    End Function
    Public Function F_H_sKone()
        Dim H_sKone(13) As String
        H_sKone(0) = "huadsetting"
        H_sKone(1) = "xfhtp"
        H_sKone(2) = "kshtsetus"
        H_sKone(3) = "gdsetting"
        H_sKone(4) = "ttfsetting"
        H_sKone(5) = "ksslrsting"
        H_sKone(6) = "ksscsallsetting"
        H_sKone(7) = "ksscgjsetting"
        H_sKone(8) = "kjxscsets"
        H_sKone(9) = "betgsdhsdg"
        H_sKone(10) = "ghewyghg"
        H_sKone(11) = "dfhdyegg"
        H_sKone(12) = "netgdhsdg"
        H_sKone(13) = "nrhfdhtj"
        Return H_sKone
    End Function
    Public Function F_H_sKEYNUM()
        Dim H_sKEYNUM(13) As String
        H_sKEYNUM(0) = "kn5chns"
        H_sKEYNUM(1) = "kxn5chns"
        H_sKEYNUM(2) = "shtfc"
        H_sKEYNUM(3) = "kgdong"
        H_sKEYNUM(4) = "ttfkillset"
        H_sKEYNUM(5) = "ksslgoods"
        H_sKEYNUM(6) = "ksscalye"
        H_sKEYNUM(7) = "ksscye"
        H_sKEYNUM(8) = "kjxscy"
        H_sKEYNUM(9) = "hetdhsg"
        H_sKEYNUM(10) = "ndhrtjdfn"
        H_sKEYNUM(11) = "uryteggd"
        H_sKEYNUM(12) = "dfhsdydsg"
        H_sKEYNUM(13) = "hndftcg"
        Return H_sKEYNUM
    End Function
    Public Function F_H_sKEYV()
        Dim H_sKEYV(13) As String
        H_sKEYV(0) = "chnsknf"
        H_sKEYV(1) = "cxhnsknfx"
        H_sKEYV(2) = "kshoof"
        H_sKEYV(3) = "kgdrs"
        H_sKEYV(4) = "ttfsgy"
        H_sKEYV(5) = "ksslkiup"
        H_sKEYV(6) = "ksscallo"
        H_sKEYV(7) = "ksscseven"
        H_sKEYV(8) = "kjxscospng"
        H_sKEYV(9) = "heths"
        H_sKEYV(10) = "kiryefd"
        H_sKEYV(11) = "hdstgertjtk"
        H_sKEYV(12) = "othdgdg"
        H_sKEYV(13) = "msdgedfhu"
        Return H_sKEYV
    End Function
    ''' <summary>
    ''' Thirteen names indexed 0 to 12; entry k names the same game as entry k + 1 of
    ''' F_softFullName, whose slot 0 has no counterpart here, so indexes differ by one between the
    ''' two tables.
    ''' </summary>
    Public Function F_lotAbbrevia()
        Dim st(12) As String
        st(0) = "华东15选5"
        st(1) = "上海11选5"
        st(2) = "广东11选5"
        st(3) = "江苏11选5"
        st(4) = "江西11选5"
        st(5) = "山东11选5"
        st(6) = "北京11选5"
        st(7) = "天津11选5"
        st(8) = "湖北11选5"
        st(9) = "陕西11选5"
        st(10) = "广西11选5"
        st(11) = "辽宁11选5"
        st(12) = "河北11选5"
        Return st
    End Function
    Public Function F_softFullName()
        Dim st(13) As String
        st(0) = "大亨N选5高级算号器"
        st(1) = "大亨华东15选5高级算号器"
        st(2) = "大亨上海11选5高级算号器"
        st(3) = "大亨广东11选5高级算号器"
        st(4) = "大亨江苏11选5高级算号器"
        st(5) = "大亨江西11选5高级算号器"
        st(6) = "大亨山东11选5高级算号器"
        st(7) = "大亨北京11选5高级算号器"
        st(8) = "大亨天津11选5高级算号器"
        st(9) = "大亨湖北11选5高级算号器"
        st(10) = "大亨陕西11选5高级算号器"
        st(11) = "大亨广西11选5高级算号器"
        st(12) = "大亨辽宁11选5高级算号器"
        st(13) = "大亨河北11选5高级算号器"
        Return st
    End Function
    ''' <summary>
    ''' Fourteen icons from the project resources, in the same 0-to-13 slots as F_softFullName.
    ''' </summary>
    Public Function F_softIco()
        Dim ic(13) As Icon
        ic(0) = My.Resources.ikn5
        ic(1) = My.Resources.ik155
        ic(2) = My.Resources.ikshanghai
        ic(3) = My.Resources.igd115
        ic(4) = My.Resources.ikjs115
        ic(5) = My.Resources.idl
        ic(6) = My.Resources.ik115
        ic(7) = My.Resources.ikbj
        ic(8) = My.Resources.iktianjin
        ic(9) = My.Resources.ikhubei
        ic(10) = My.Resources.iksx
        ic(11) = My.Resources.ikgx
        ic(12) = My.Resources.ikln
        ic(13) = My.Resources.ihebei
        Return ic
    End Function
    Public Function F_softVesionUpName()
        Dim st(13) As String
        st(0) = "kn5"
        st(1) = "k155"
        st(2) = "Ksh"
        st(3) = "kgd"
        st(4) = "kjs"
        st(5) = "kjx"
        st(6) = "ksd"
        st(7) = "kbj"
        st(8) = "ktj"
        st(9) = "khb"
        st(10) = "ksx"
        st(11) = "kgx"
        st(12) = "kln"
        st(13) = "khebei"
        Return st
    End Function
    Public Function F_windText()
        Dim st(13) As String
        st(0) = "kltcallsdhuadongchina"
        st(1) = "kfxfcallsdhuadongfxf"
        st(2) = "kgsaregshangh"
        st(3) = "kguangdong1158joigbkwaapkgf"
        st(4) = "kveayejdjdshgjuymju"
        st(5) = "kdlbmliukjfklsuffmmwej"
        st(6) = "kltc_115shangdong"
        st(7) = "karqjgakroiyadgwkbj"
        st(8) = "kagsrqwreotgkxsiuar"
        st(9) = "klaptljksjriukdjirv"
        st(10) = "kksdgmwskfgbmdjtwit"
        st(11) = "kjfjterhJeyeuhethsj"
        st(12) = "khduiguyerhucdwruhethln"
        st(13) = "kdgsdhjruoeqehyej4whebei"
        Return st
    End Function
    ''' <summary>
    ''' Thirteen integers indexed 0 to 12, matching the range of F_lotAbbrevia rather than the
    ''' 14-slot tables.
    ''' </summary>
    Public Function F_dbQnum()
        Dim x(12) As Integer
        x(0) = 358
        x(1) = 90
        x(2) = 84
        x(3) = 82
        x(4) = 78
        x(5) = 78
        x(6) = 85
        x(7) = 90
        x(8) = 81
        x(9) = 79
        x(10) = 90
        x(11) = 83
        x(12) = 79
        Return x
    End Function
    ''' <summary>
    ''' Returns one of two 14-slot address tables: s = 0 gives the plain chart pages, and any other
    ''' s gives the same pages with extra query parameters (slot 1 is the same in both). Slot 0 is
    ''' never assigned and stays Nothing, so valid slots run from 1 to 13, matching slots 1 to 13 of
    ''' F_softFullName.
    ''' </summary>
    Public Function F_upDataUrl(ByVal s As Integer)
        Dim st1(13) As String
        st1(1) = "http://zst.aicai.com/hd15x5/dxzs/?maxsize=100"
        st1(2) = "http://chart.icaile.com/sh11x5.php"
        st1(3) = "http://chart.icaile.com/gd11x5.php"
        st1(4) = "http://chart.icaile.com/js11x5.php"
        st1(5) = "http://chart.icaile.com/jx11x5.php"
        st1(6) = "http://chart.icaile.com/sd11x5.php"
        st1(7) = "http://chart.icaile.com/bj11x5.php"
        st1(8) = "http://chart.icaile.com/tj11x5.php"
        st1(9) = "http://chart.icaile.com/hb11x5.php"
        st1(10) = "http://chart.icaile.com/shx11x5.php"
        st1(11) = "http://chart.icaile.com/gx11x5.php"
        st1(12) = "http://chart.icaile.com/ln11x5.php"
        st1(13) = "http://chart.icaile.com/heb11x5.php"
        Dim st2(13) As String
        st2(1) = "http://zst.aicai.com/hd15x5/dxzs/?maxsize=100"
        st2(2) = "http://chart.icaile.com/sh11x5.php?op=dcjb&num=zt"
        st2(3) = "http://chart.icaile.com/gd11x5.php?op=dcjb&num=zt"
        st2(4) = "http://chart.icaile.com/js11x5.php?op=dcjb&num=zt"
        st2(5) = "http://chart.icaile.com/jx11x5.php?op=dcjb&num=zt"
        st2(6) = "http://chart.icaile.com/sd11x5.php?op=dcjb&num=zt"
        st2(7) = "http://chart.icaile.com/bj11x5.php?op=dcjb&num=zt"
        st2(8) = "http://chart.icaile.com/tj11x5.php?op=dcjb&num=zt"
        st2(9) = "http://chart.icaile.com/hb11x5.php?op=dcjb&num=zt"
        st2(10) = "http://chart.icaile.com/shx11x5.php?op=dcjb&num=zt"
        st2(11) = "http://chart.icaile.com/gx11x5.php?op=dcjb&num=zt"
        st2(12) = "http://chart.icaile.com/ln11x5.php?op=dcjb&num=zt"
        st2(13) = "http://chart.icaile.com/heb11x5.php?op=dcjb&num=zt"
        If s = 0 Then Return st1 Else Return st2
    End Function
    ''' <summary>
    ''' Returns 1 when the number parsed from s is 1 or prime, and 0 when it is 0 or composite, by
    ''' counting divisors from 2 to n - 1. Val stops at the first non-numeric character, so "7a" is
    ''' tested as 7 and "" as 0. Example: 9 has divisor 3, so a = 1 and the result is 0; 7 has none
    ''' and gives 1. A negative n skips the loop and also returns 1.
    ''' </summary>
    Public Function F_zh_str(ByVal s As String)
        Dim n, i, a As Integer
        n = CInt(Val(s))
        If n = 1 Or n = 2 Then
            Return 1
        ElseIf n = 0 Then
            Return 0
        End If
        If n > 2 Then
            For i = 2 To n - 1
                If n Mod i = 0 Then
                    a += 1
                End If
            Next
        End If
        If a = 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Same test as F_zh_str on an Integer: 1 and primes give 1, 0 and composites give 0, negatives
    ''' give 1. Trial division runs up to n - 1, so the work grows linearly with n.
    ''' </summary>
    Public Function F_zh_int(ByVal n As Integer)
        Dim i, a As Integer
        If n = 1 Or n = 2 Then
            Return 1
        ElseIf n = 0 Then
            Return 0
        End If
        If n > 2 Then
            For i = 2 To n - 1
                If n Mod i = 0 Then
                    a += 1
                End If
            Next
        End If
        If a = 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Removes duplicates and sorts by marking each value in a presence array, then reading the
    ''' array back in index order. lot 1 reads two-digit numbers every 3 characters into slots 0 to
    ''' 35 and joins them as zero-padded pairs; lot 2 reads single digits into slots 0 to 9 and
    ''' joins them with no separator. A value above the array bound throws. Example: "09 01 09" with
    ''' lot 1 gives "01 09", and "9319" with lot 2 gives "139".
    ''' </summary>
    Public Function F_sortstr(ByVal str As String, ByVal lot As Integer)
        Dim str1 As String = ""
        Dim i, k, n As Integer
        Dim a, b As Integer
        a = 0 : b = 1 : k = 1
        If lot = 1 Then
            a = 35
            b = 3
            k = 2
        ElseIf lot = 2 Then
            a = 9
        End If
        Dim x1(a) As Integer
        For i = 1 To str.Length Step b
            n = CInt(Val(Mid(str, i, k)))
            x1(n) = 1
        Next
        For i = 0 To x1.Length - 1
            If x1(i) = 1 Then
                If lot = 1 Then
                    str1 &= i.ToString("#00") & " "
                ElseIf lot = 2 Then
                    str1 &= i.ToString
                End If
            End If
        Next
        ' Trim drops the trailing space that the lot 1 join leaves.
        Return Trim(str1)
    End Function
    ''' <summary>
    ''' Ascending bubble sort: each pass walks from the end toward index 0, swapping adjacent pairs
    ''' that are out of order, and sorting stops after the first pass with no swap. An array is
    ''' passed as a reference, so the caller's array is reordered in place and that same array is
    ''' returned.
    ''' </summary>
    Public Function F_SortDx_Int(ByVal R() As Integer)
        Dim I, J, T As Integer
        Dim K As Boolean
        For I = 0 To R.Length - 1
            K = False
            For J = R.Length - 2 To 0 Step -1
                If R(J + 1) < R(J) Then
                    T = R(J + 1) : R(J + 1) = R(J) : R(J) = T
                    K = True
                End If
            Next
            If K = False Then Exit For
        Next
        Return R
    End Function
    ''' <summary>
    ''' String form of F_SortDx_Int using the string &lt; operator, so numbers compare as text: "10"
    ''' sorts before "9" unless it is padded to "09". Arrays with fewer than two entries come back
    ''' unchanged.
    ''' </summary>
    Public Function F_SortDx_Str(ByVal R() As String)
        If R.Length < 2 Then Return R
        Dim I, J As Integer, T As String
        Dim K As Boolean
        For I = 0 To R.Length - 1
            K = False
            For J = R.Length - 2 To 0 Step -1
                If R(J + 1) < R(J) Then
                    T = R(J + 1) : R(J + 1) = R(J) : R(J) = T
                    K = True
                End If
            Next
            If K = False Then Exit For
        Next
        Return R
    End Function
    ''' <summary>
    ''' Counts neighbouring pairs, in list order, whose values rise by exactly 1, reading two-digit
    ''' numbers every 3 characters; the inner loop only acts when j is the position right after i.
    ''' The input is expected in ascending order, since falling neighbours never count. Example: "03
    ''' 04 05 09" gives 2 (3 to 4 and 4 to 5).
    ''' </summary>
    Public Function F_linkNum(ByVal str As String)
        Dim length As Integer = str.Length - 4
        Dim i, j As Integer, ys As Integer = 0
        For i = 1 To length Step 3
            For j = 4 To str.Length - 1 Step 3
                If j - 3 = i Then If Val(Mid(str, j, 2)) - Val(Mid(str, i, 2)) = 1 Then ys += 1
            Next
        Next
        Return ys
    End Function
    ''' <summary>
    ''' Sum of the two-digit numbers read every 3 characters; "01 05 09" gives 15.
    ''' </summary>
    Public Function F_totalHe(ByVal str As String)
        Dim i As Integer
        Dim l As Integer = str.Length, tot As Integer = 0
        For i = 1 To l Step 3
            tot += Val(Mid(str, i, 2))
        Next
        Return tot
    End Function
    ''' <summary>
    ''' Span, the largest value minus the smallest: kd 1 reads two-digit numbers every 3 characters,
    ''' and any other kd reads every single digit like kd 2. The minimum starts at 100 and the
    ''' maximum at -1, so an empty string returns -101. Example: "02 05 11" gives 11 - 2 = 9.
    ''' </summary>
    Public Function F_Kuadu(ByVal str As String, ByVal kd As Integer)
        Dim i, a, b, a1, b1 As Integer
        a = 1 : a1 = 1 : b1 = -1 : b = 100
        If kd = 1 Then
            a = 3 : a1 = 2
        ElseIf kd = 2 Then
            a = 1 : a1 = 1
        End If
        For i = 1 To str.Length Step a
            Dim c As Integer = Val(Mid(str, i, a1))
            If c < b Then b = c
            If c > b1 Then b1 = c
        Next
        b = b1 - b
        Return b
    End Function
    ''' <summary>
    ''' Counts the distinct absolute differences between every pair of different positions by
    ''' marking them in z, so a difference above 34 throws. For kd 1 it subtracts num - 1, the count
    ''' that num consecutive numbers would produce; kd 2 returns the raw count. A repeated number
    ''' adds difference 0 as one more value. Example: "01 02 04 08 11" has differences
    ''' {1,2,3,4,6,7,9,10}, which is 8 values, minus 4 gives 4; "01 02 03 04 05" gives 0.
    ''' </summary>
    Public Function F_AC(ByVal str As String, ByVal kd As Integer, Optional ByVal num As Integer = 5)
        Dim i, j, c As Integer
        Dim a, b As Integer, ys As Integer
        Dim k As Integer
        a = 1 : b = 0 : ys = 0
        If kd = 1 Then
            a = 3 : b = 2
        ElseIf kd = 2 Then
            a = 1 : b = 1
        End If
        Dim z(34) As Integer
        For i = 1 To str.Length Step a
            For j = 1 To str.Length Step a
                If i = j Then
                Else
                    k = Math.Abs(Val(Mid(str, i, b)) - Val(Mid(str, j, b)))
                    z(k) = 1
                End If
            Next
        Next
        For c = 0 To z.Length - 1
            If z(c) = 1 Then ys += 1
        Next
        If kd = 1 Then ys -= (num - 1)
        Return ys
    End Function
    ''' <summary>
    ''' For each number, finds the distance to its nearest other number, then returns the largest of
    ''' those distances. Each x2 slot starts at 100 and si starts at -1, so a single number returns
    ''' 100 and an empty string returns -1. Example: "01 02 05 09" has nearest distances 1, 1, 3 and
    ''' 4, so it returns 4.
    ''' </summary>
    Public Function F_scatter(ByVal str As String, ByVal kd As Integer)
        Dim i, j As Integer
        Dim a, b As Integer
        Dim z1, si, zz As Integer
        a = 1 : b = 0 : z1 = 0 : si = -1
        If kd = 1 Then
            a = 3 : b = 2
        ElseIf kd = 2 Then
            a = 1 : b = 1
        End If
        ' The first pass only counts the numbers, to size x2.
        For i = 1 To str.Length Step a
            z1 += 1
        Next
        Dim x2(z1 - 1) As Integer
        For i = 0 To x2.Length - 1
            x2(i) = 100
        Next
        z1 = 0
        For i = 1 To str.Length Step a
            z1 += 1
            For j = 1 To str.Length Step a
                If i = j Then
                Else
                    zz = Math.Abs(Val(Mid(str, i, b)) - Val(Mid(str, j, b)))
                    ' The empty Then branch skips larger distances, so each slot keeps the
                    ' smallest one.
                    If zz > x2(z1 - 1) Then Else x2(z1 - 1) = zz
                End If
            Next
        Next
        For i = 0 To x2.Length - 1
            If x2(i) < si Then Else si = x2(i)
        Next
        Return si
    End Function
    ''' <summary>
    ''' For each number of tstr, finds the distance to the nearest number of ystr and returns the
    ''' largest of those. Example: tstr "01 05" against ystr "02 09" gives distances 1 and 3, so the
    ''' result is 3.
    ''' </summary>
    Public Function F_slant(ByVal tstr As String, ByVal ystr As String, ByVal kd As Integer)
        Dim i, j As Integer
        Dim a, b, q1, q2, q3, q4 As Integer
        ' Slots start at 100 and q4 at -1, as in F_scatter: an empty ystr leaves every slot at
        ' 100, and an empty tstr returns -1. Both strings are read in the format that kd selects.
        a = 1 : b = 0 : q1 = 0 : q4 = -1
        If kd = 1 Then
            a = 3 : b = 2
        ElseIf kd = 2 Then
            a = 1 : b = 1
        End If
        For i = 1 To tstr.Length Step a
            q1 += 1
        Next
        Dim x() As Integer = New Integer(q1 - 1) {}
        For i = 0 To x.Length - 1
            x(i) = 100
        Next
        q1 = 0
        For i = 1 To tstr.Length Step a
            q1 += 1
            q2 = Val(Mid(tstr, i, b))
            For j = 1 To ystr.Length Step a
                q3 = Val(Mid(ystr, j, b))
                If Math.Abs(q2 - q3) > x(q1 - 1) Then Else x(q1 - 1) = Math.Abs(q2 - q3)
            Next
        Next
        For i = 0 To x.Length - 1
            If x(i) < q4 Then Else q4 = x(i)
        Next
        Return q4
    End Function
    ''' <summary>
    ''' Reads the numbers into x, then adds up a step between each pair of neighbours. kd 1 counts
    ''' the values skipped between neighbours, (next - current - 1); for ascending input this comes
    ''' to last - first - (count - 1). kd 2 adds the absolute steps between digits. Example, kd 1
    ''' with "01 03 07": 1 + 3 = 4; kd 2 with "1573": 4 + 2 + 4 = 10.
    ''' </summary>
    Public Function F_jianqu(ByVal str As String, ByVal s As Integer, ByVal kd As Integer)
        Dim a, b, q4, q5 As Integer
        Dim i, q1 As Integer
        a = 1 : b = 0 : q4 = 0 : q5 = 0 : q1 = 0
        If kd = 1 Then
            a = 3 : b = 2
        ElseIf kd = 2 Then
            a = 1 : b = 1
        End If
        For i = 1 To str.Length Step a
            q4 += 1
        Next
        Dim x() As Integer = New Integer(q4 - 1) {}
        q4 = 0
        For i = 1 To str.Length Step a
            q4 = q4 + 1
            q1 = CInt(Val(Mid(str, i, b)))
            x(q4 - 1) = q1
        Next
        If kd = 1 Then
            For i = 0 To x.Length - 2
                q5 = q5 + (x(i + 1) - x(i) - 1)
            Next
        ElseIf kd = 2 Then
            For i = 0 To x.Length - 2
                q5 = q5 + (Math.Abs(x(i + 1) - x(i)))
            Next
        End If
        ' s = 1 keeps only the last digit. Int rounds down, so a negative total still lands in 0
        ' to 9: -3 gives 7.
        If s = 1 Then q5 = q5 - Int(q5 / 10) * 10
        Return q5
    End Function
    ''' <summary>
    ''' Counts the room left outside the pick: (smallest - lowest allowed value) + (highest allowed
    ''' value - largest). kd chooses the upper bound dm1 (35, 33, 22, 15, 11, 9 or 12) and the lower
    ''' bound mxsz (1, or 0 for kd 6); kd 6 reads single digits and the other kinds read two-digit
    ''' numbers. Example, kd 5 with "03 05 09": (3 - 1) + (11 - 9) = 4.
    ''' </summary>
    Public Function F_bju(ByVal str As String, ByVal kd As Integer)
        Dim i As Integer
        Dim jzjh As Integer = -100, jzmn As Integer = 100
        Dim a As Integer = 1, bjsz As Integer = 0, b As Integer = 0
        Dim dm1 As Integer = 0, mxsz As Integer = 0
        If kd = 1 Then
            dm1 = 35 : mxsz = 1 : a = 3 : b = 2
        ElseIf kd = 2 Then
            dm1 = 33 : mxsz = 1 : a = 3 : b = 2
        ElseIf kd = 3 Then
            dm1 = 22 : mxsz = 1 : a = 3 : b = 2
        ElseIf kd = 4 Then
            dm1 = 15 : mxsz = 1 : a = 3 : b = 2
        ElseIf kd = 5 Then
            dm1 = 11 : mxsz = 1 : a = 3 : b = 2
        ElseIf kd = 6 Then
            dm1 = 9 : mxsz = 0 : a = 1 : b = 1
        ElseIf kd = 7 Then
            dm1 = 12 : mxsz = 1 : a = 3 : b = 2
        End If
        For i = 1 To str.Length Step a
            If Val(Mid(str, i, b)) <= jzmn Then jzmn = Val(Mid(str, i, b))
            If Val(Mid(str, i, b)) >= jzjh Then jzjh = Val(Mid(str, i, b))
        Next
        bjsz = jzmn - mxsz + (dm1 - jzjh)
        Return bjsz
    End Function
    ''' <summary>
    ''' Weighted sum of units digits. kd 1 starts at character 2 and steps 3, reading the second
    ''' digit of each two-digit number; kd 2 reads every digit. Each digit is multiplied by its
    ''' 1-based position, and s = 1 keeps only the last digit of the sum. Example, kd 1 with "03 12
    ''' 25": 3×1 + 2×2 + 5×3 = 22, or 2 with s = 1.
    ''' </summary>
    Public Function F_WeiWeijihe(ByVal str As String, ByVal s As Integer, ByVal kd As Integer)
        Dim i As Integer
        Dim b1 As Integer = 1, war As Integer = 0, y As Integer = 0
        Dim dm1 As Integer = 0, cct As Integer = 0
        If kd = 1 Then
            y = 2 : b1 = 3
        ElseIf kd = 2 Then
            b1 = 1 : y = 1
        End If
        For i = y To str.Length Step b1
            war += 1
            cct = Val(Mid(str, i, 1))
            dm1 += cct * war
        Next
        If s = 1 Then dm1 = dm1 - Int(dm1 / 10) * 10
        Return dm1
    End Function
    ''' <summary>
    ''' Maps 0 to 10 to Chinese numerals by array index; any value above 10 returns "..." before the
    ''' lookup happens.
    ''' </summary>
    Public Function F_TransCtR(ByVal s As Integer)
        If s > 10 Then
            Return "..."
        End If
        Dim st() As String = New String() {"零", "一", "二", "三", "四", "五", "六", "七", "八", "九", "十"}
        Return st(s)
    End Function
    ''' <summary>
    ''' Reverse lookup for 零 to 九 only; any other text, 十 included, falls through to 0 and can't be
    ''' told apart from 零.
    ''' </summary>
    Public Function F_TransCtN(ByVal Str As String)
        Dim ArrayStr() As String = New String() {"零", "一", "二", "三", "四", "五", "六", "七", "八", "九"}
        Dim i As Integer
        Dim Result As Integer = 0
        For i = 0 To ArrayStr.Length - 1
            If Str = ArrayStr(i) Then
                Result = i
                Exit For
            End If
        Next
        Return Result
    End Function
#End Region
#Region "自定义子函数"
    '一||选择组件
    '一行n列选择--复选框
    Public Sub S_ComSet_Chk(ByVal r() As CheckBox, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        ' Mode i: 0 unchecks every box in the range whatever its state, 1 checks the boxes that
        ' are enabled and visible, and 2 flips those same boxes; any other value, including the
        ' default 10, changes nothing. A value of 1000 for start or length means "not given" and
        ' gives the range 0 to the last index. length is used as an inclusive end index, so an
        ' actual 1000 can't be passed.
        Dim i1, st, ed As Integer
        If start <> 1000 Then st = start Else st = 0
        If length <> 1000 Then ed = length Else ed = r.Length - 1
        For i1 = st To ed
            If i = 0 Then
                r(i1).Checked = False
            ElseIf i = 1 Then
                If r(i1).Enabled = True And r(i1).Visible = True Then
                    r(i1).Checked = True
                End If
            ElseIf i = 2 Then
                If r(i1).Enabled = True And r(i1).Visible = True Then
                    If r(i1).Checked = True Then
                        r(i1).Checked = False
                    ElseIf r(i1).Checked = False Then
                        r(i1).Checked = True
                    End If
                End If
            End If
        Next

    End Sub
    '一行n列选择--单选按钮
    Public Sub S_ComSet_Rad(ByVal r() As RadioButton, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        ' Same modes and 1000 sentinel as S_ComSet_Chk, but modes 1 and 2 only test Enabled, not
        ' Visible.
        Dim i1, st, ed As Integer
        If start <> 1000 Then st = start Else st = 0
        If length <> 1000 Then ed = length Else ed = r.Length - 1
        For i1 = st To ed
            If i = 0 Then
                r(i1).Checked = False
            ElseIf i = 1 Then
                If r(i1).Enabled = True Then
                    r(i1).Checked = True
                End If
            ElseIf i = 2 Then
                If r(i1).Enabled = True Then
                    If r(i1).Checked = True Then
                        r(i1).Checked = False
                    ElseIf r(i1).Checked = False Then
                        r(i1).Checked = True
                    End If
                End If
            End If
        Next

    End Sub
    '二||btn组件
    Public Sub S_ComSet_Btn(ByVal r() As Button, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        ' Uses BackColor as the selection flag: HotPink means selected and WhiteSmoke unselected.
        ' Mode 0 clears every button in the range, 1 selects the enabled ones and 2 flips the
        ' enabled ones; in mode 2 a button of any other colour stays as it is. The range sentinels
        ' work as in S_ComSet_Chk.
        Dim i1, st, ed As Integer
        If start <> 1000 Then st = start Else st = 0
        If length <> 1000 Then ed = length Else ed = r.Length - 1
        For i1 = st To ed
            If i = 0 Then
                r(i1).BackColor = Color.WhiteSmoke
            ElseIf i = 1 Then
                If r(i1).Enabled = True Then
                    r(i1).BackColor = Color.HotPink
                End If
            ElseIf i = 2 Then
                If r(i1).Enabled = True Then
                    If r(i1).BackColor = Color.HotPink Then
                        r(i1).BackColor = Color.WhiteSmoke
                    ElseIf r(i1).BackColor = Color.WhiteSmoke Then
                        r(i1).BackColor = Color.HotPink
                    End If
                End If
            End If
        Next
    End Sub
    '三||复选框[反选]上行压缩;
    Public Sub S_ComSet_ChkRC(ByVal r() As Object, ByVal rc As CheckBox)
        ' The elements are Object, so Checked and ForeColor are resolved late at run time, and
        ' each element must expose both or the call throws. Checked items turn red and the others
        ' black. rc is enabled only while at least one item is checked; otherwise it is both
        ' disabled and unchecked.
        Dim i, c As Integer
        c = 0
        For i = 0 To r.Length - 1
            If r(i).Checked = True Then
                c = c + 1
                r(i).forecolor = Color.Red
            Else
                r(i).forecolor = Color.Black
            End If
        Next
        If c > 0 Then
            rc.Enabled = True
        Else
            rc.Enabled = False
            rc.Checked = False
        End If
    End Sub
    '四||清除text文本
    Public Sub S_ComSet_ClnLab(ByVal txt() As Label, Optional ByVal st As Integer = 1000, Optional ByVal ed As Integer = 1000)
        ' Clears the text of enabled labels from st to ed inclusive; 1000 in either argument
        ' stands for the array's first or last index.
        Dim i, d, f As Integer
        If st <> 1000 Then d = st Else d = 0
        If ed <> 1000 Then f = ed Else f = txt.Length - 1
        For i = d To f
            If txt(i).Enabled = True Then
                txt(i).Text = ""
            End If
        Next
    End Sub
    '五||设置下拉菜单
    Public Sub S_ComSet_Cmb(ByVal cmb() As ComboBox, Optional ByVal st As Integer = 1000, Optional ByVal ed As Integer = 1000)
        ' Same range rule as S_ComSet_ClnLab; setting Text to empty blanks the shown text of each
        ' enabled combo box.
        Dim i As Integer
        Dim ini, ing As Integer
        If st <> 1000 Then ini = st Else ini = 0
        If ed <> 1000 Then ing = ed Else ing = cmb.Length - 1
        For i = ini To ing
            If cmb(i).Enabled = True Then
                cmb(i).Text = ""
            End If
        Next
    End Sub
    '七||删除重复
    Public Sub S_Delrepeat_dgw(ByVal s As DataGridView)
        ' With fewer than two rows the grid is left untouched, focus included.
        If (s.Rows.Count < 2) Then Exit Sub
        Dim i, j, c, c1, c2, c3 As Integer
        Dim s1, s2 As String
        ' Walks the rows from the bottom. Each row's key joins the values of column 1 onward, with
        ' "*" for a cell equal to Nothing; column 0 is left out because it is overwritten with a
        ' row number at the end. For row i, the inner scan, also from the bottom, stops at the
        ' first other row with the same key, and that row, not row i, is removed, so at most one
        ' row goes per value of i.
        For i = s.Rows.Count - 1 To 0 Step -1
            '记录重复个数
            c = 0 : c2 = 0 : s1 = ""
            If s.ColumnCount > 1 Then
                For c1 = 1 To s.ColumnCount - 1
                    If s.Rows(i).Cells(c1).Value = Nothing Then s1 &= "*" Else s1 &= s.Rows(i).Cells(c1).Value
                Next
            End If
            For j = s.Rows.Count - 1 To 0 Step -1
                s2 = ""
                ' A grid with a single column has no key to compare, so nothing is removed.
                If s.ColumnCount > 1 Then
                    For c3 = 1 To s.ColumnCount - 1
                        If s.Rows(j).Cells(c3).Value = Nothing Then s2 &= "*" Else s2 &= s.Rows(j).Cells(c3).Value
                    Next
                    If j <> i And s1 = s2 Then c += 1 : c2 = j : Exit For
                End If
            Next
            If c > 0 Then s.Rows.Remove(s.Rows(c2))
        Next
        ' Renumbers column 0 from 1 in display order after the removals.
        If s.Rows.Count > 0 And s.ColumnCount > 1 Then
            For i = 0 To s.Rows.Count - 1
                s.Rows(i).Cells(0).Value = (i + 1).ToString
            Next
        End If
        s.Focus()
    End Sub
    '八||提取字符串中的数字
    Public Function F_StrN(ByVal str As String)
        ' Keeps only ASCII digits (codes 48 to 57) in their original order: "a1b23" gives "123",
        ' and text with no digits gives an empty string.
        Dim i As Integer
        Dim _str As String
        Dim str_n As String
        _str = ""
        str_n = ""
        For i = 1 To str.Length
            _str = Mid(str, i, 1)
            If Asc(_str) >= 48 And Asc(_str) < 58 Then str_n &= _str
        Next
        Return str_n
    End Function
    '九||打开直选胆码计算含杀码;
    Public Function F_x5_kills(ByVal str As String, ByVal s As Integer, ByVal y As Integer)
        ' Marks each two-digit number of str in x, whose slots run 0 to 11, so a value above 11
        ' throws. c counts the marked numbers from 1 to 11, and ys = s - c is how many more are
        ' needed. When short, unmarked numbers are added from 11 downward (y = 0) or from 1 upward
        ' (any other y). The result lists the marked numbers in ascending order, cut off at s.
        ' Example: "03 07" with s = 4 and y = 0 gives "03 07 10 11"; with y = 1 it gives "01 02 03
        ' 07".
        Dim str1 As String = ""
        Dim x(11) As Integer, i As Integer, c, c1 As Integer, ys As Integer = 0
        For i = 1 To str.Length Step 3
            x(Val(Mid(str, i, 2))) = 1
        Next
        For i = 1 To x.Length - 1
            If x(i) = 1 Then c += 1
        Next
        ys = s - c
        If ys > 0 Then
            If y = 0 Then
                For i = x.Length - 1 To 1 Step -1
                    ' The single-line If puts the inner If under x(i) = 0, so only unmarked slots
                    ' raise c1, and only the first ys of them get marked.
                    If x(i) = 0 Then c1 += 1 : If c1 > ys Then Else x(i) = 1
                Next
            Else
                For i = 1 To x.Length - 1
                    If x(i) = 0 Then c1 += 1 : If c1 > ys Then Else x(i) = 1
                Next
            End If
        End If
        c = 0
        ' Starts at slot 0, which the count above skipped, so a "00" in str is listed and counts
        ' toward s.
        For i = 0 To x.Length - 1
            If x(i) = 1 Then
                c += 1
                If c > s Then Else str1 &= i.ToString("00") & " "
            End If
        Next
        Return Trim(str1)
    End Function
    '十||查看是否中奖
    Public Function F_numYN(ByVal str As String, ByVal award As String)
        ' Returns -1 when either string is shorter than two characters, 1 when any two-digit
        ' number of str also appears in award, and 0 otherwise. Exit For leaves only the inner
        ' loop, but Result stays 1 once set. Example: "03 08" against "01 08 09" gives 1.
        Dim Result As Integer = 0
        If str.Length < 2 Or award.Length < 2 Then Return -1
        Dim i, j As Integer
        For i = 1 To str.Length Step 3
            For j = 1 To award.Length Step 3
                If Mid(str, i, 2) = Mid(award, j, 2) Then
                    Result = 1
                    Exit For
                End If
            Next
        Next
        Return Result
    End Function
    '十一||信息提示
    Public Sub S_MsgA(ByVal s As String)
        ' Shows s under a fixed prefix with the critical icon; MsgBox blocks until the user
        ' dismisses it.
        MsgBox("提醒:" & vbCrLf & vbCrLf & s, MsgBoxStyle.Critical, "谨慎操作...")
    End Sub
    Public Sub S_Msg_regdeviant()
        ' Shows a fixed warning about running without authorisation and a missing or mismatched
        ' hardware key; it changes no state.
        MsgBox("发现您使用的是未正式授权的版本！" & vbCrLf & vbCrLf & _
        "如果您已经得到授权,请仔细检查以下项目:" & vbCrLf & vbCrLf & _
        "    1.是否插入了加密锁?" & vbCrLf & _
        "    2.程序是否与加密锁配套?" & vbCrLf & vbCrLf & _
        "○ 未授权版功能将受到限制!" & vbCrLf & vbCrLf & _
        "● 如有必要,请联系作者获取技术支持!", MsgBoxStyle.Exclamation, "警告:未正式授权,功能受限...")
    End Sub
#End Region
#Region "万能组件"
    Public Function F_heZu(ByVal str As String, ByVal lot As String) '和值
        ' Sums the two-digit numbers and puts the total into a bucket from 0 to 4. lot is a String
        ' compared with the number 1, so "1" picks the first table: below 26, 26-34, 35-45, 46-55,
        ' 56 and up. Any other lot uses below 22, 22-29, 30-36, 37-41, 42 and up. Example: "01 05
        ' 07 09 11" sums to 33, giving 1 with lot "1" and 2 otherwise.
        Dim tot As Integer = 0, Result As Integer = 0
        For i = 1 To str.Length Step 3
            tot += Val(Mid(str, i, 2))
        Next
        If lot = 1 Then
            If tot < 26 Then 'x5没有0,这里省着定义0而调用公共走势图文本
                Result = 0
            ElseIf tot > 25 And tot < 35 Then
                Result = 1
            ElseIf tot > 34 And tot < 46 Then
                Result = 2
            ElseIf tot > 45 And tot < 56 Then
                Result = 3
            ElseIf tot > 55 Then
                Result = 4
            End If
        Else
            If tot < 22 Then
                Result = 0
            ElseIf tot > 21 And tot < 30 Then
                Result = 1
            ElseIf tot > 29 And tot < 37 Then
                Result = 2
            ElseIf tot > 36 And tot < 42 Then
                Result = 3
            Else
                Result = 4
            End If
        End If
        Return Result
    End Function
    Public Function F_haoDuan(ByVal str As String, ByVal lot As String, ByVal kd As String) '号段
        ' Counts the numbers in each of five ranges. For lot "1" the ranges are up to 3, 4-6, 7-9,
        ' 10-12 and 13 up; for any other lot they are up to 2, 3-4, 5-7, 8-9 and 10 up. kd 0
        ' returns the counts array and any other kd the number of empty ranges, so the Object
        ' result is an array or an Integer depending on kd. Example, other lot: "01 02 05 09 11"
        ' counts [2, 0, 1, 1, 1], so kd 1 returns 1.
        Dim x As Integer = 0
        Dim x1 As Integer = 0
        Dim arr(4) As Integer
        If lot = 1 Then
            For i = 1 To str.Length Step 3
                x = Val(Mid(str, i, 2))
                If x < 4 Then
                    arr(0) += 1
                ElseIf x > 3 And x < 7 Then
                    arr(1) += 1
                ElseIf x > 6 And x < 10 Then
                    arr(2) += 1
                ElseIf x > 9 And x < 13 Then
                    arr(3) += 1
                Else
                    arr(4) += 1
                End If
            Next
        Else
            For i = 1 To str.Length Step 3
                x = Val(Mid(str, i, 2))
                If x < 3 Then
                    arr(0) += 1
                ElseIf x > 2 And x < 5 Then
                    arr(1) += 1
                ElseIf x > 4 And x < 8 Then
                    arr(2) += 1
                ElseIf x > 7 And x < 10 Then
                    arr(3) += 1
                Else
                    arr(4) += 1
                End If
            Next
        End If
        For i = 0 To arr.Length - 1
            If arr(i) = 0 Then x1 += 1
        Next
        If kd = 0 Then Return arr Else Return x1
    End Function
    Public Function F_ToHeart(ByVal str As String, ByVal lot As Integer)
        ' Sums each number's distance from a centre, 8 for lot 1 and 6 otherwise, then maps the
        ' sum to 0, 1 or 2: for lot 1 the bands are below 13, 13-23 and 24 up; otherwise below 10,
        ' 10-18 and 19 up. Example, lot 2: "01 03 06 09 11" gives 5 + 3 + 0 + 3 + 5 = 16, so 1.
        Dim Result As Integer = 0
        Dim i, sum_hea As Integer
        Dim hea As Integer = 0
        sum_hea = 0
        If lot = 1 Then
            hea = 8
        Else
            hea = 6
        End If
        For i = 1 To str.Length Step 3
            sum_hea += Math.Abs(Val(Mid(str, i, 2)) - hea)
        Next
        If lot = 1 Then
            If sum_hea < 13 Then
                Result = 0
            ElseIf sum_hea > 12 And sum_hea < 24 Then
                Result = 1
            Else
                Result = 2
            End If
        Else
            If sum_hea < 10 Then
                Result = 0
            ElseIf sum_hea > 9 And sum_hea < 19 Then
                Result = 1
            Else
                Result = 2
            End If
        End If
        Return Result
    End Function
    Public Function F_symmetry(ByVal str As String, ByVal lot As Integer)
        ' Reads the fixed positions 1, 4, 7, 10 and 13, so it expects exactly five two-digit
        ' numbers; a shorter string reads the missing ones as 0.
        Dim Result As Integer = 0
        Dim jue As Integer = 0
        Dim hea As Integer = 0
        If lot = 1 Then
            hea = 8
        Else
            hea = 6
        End If
        ' Mirror distance: |1st - 5th| + |2nd - 4th| + |3rd - centre|. Example, lot 2 with "01 03
        ' 06 09 11": 10 + 6 + 0 = 16, which falls in 9-17 and gives 1; lot 1 cuts at 12 and 25.
        jue = Math.Abs(Val(Mid(str, 1, 2)) - Val(Mid(str, 13, 2))) + Math.Abs(Val(Mid(str, 4, 2)) - Val(Mid(str, 10, 2))) + Math.Abs(Val(Mid(str, 7, 2)) - hea)
        If lot = 1 Then
            If jue < 12 Then
                Result = 0
            ElseIf jue > 11 And jue < 25 Then
                Result = 1
            Else
                Result = 2
            End If
        Else
            If jue < 9 Then
                Result = 0
            ElseIf jue > 8 And jue < 18 Then
                Result = 1
            Else
                Result = 2
            End If
        End If
        Return Result
    End Function
    Public Function F_Polymerize(ByVal str As String, ByVal lot As Integer)
        Dim i As Integer
        Dim hea As Integer = 0
        Dim jue As Integer = 0
        Dim sum_hea As Integer = 0
        Dim Result As Integer = 0
        Dim sum_am As Integer = 0
        If lot = 1 Then
            hea = 8
        Else
            hea = 6
        End If
        For i = 1 To str.Length Step 3
            sum_hea += Math.Abs(Val(Mid(str, i, 2)) - hea)
        Next
        jue = Math.Abs(Val(Mid(str, 1, 2)) - Val(Mid(str, 13, 2))) + Math.Abs(Val(Mid(str, 4, 2)) - Val(Mid(str, 10, 2))) + Math.Abs(Val(Mid(str, 7, 2)) - hea)
        ' Adds the F_ToHeart distance sum and the F_symmetry mirror distance, both worked out
        ' again here. Example, lot 2 with "01 03 06 09 11": 16 + 16 = 32, which is in 20-35, so 1;
        ' lot 1 cuts at 26 and 50.
        sum_am = sum_hea + jue
        If lot = 1 Then
            If sum_am < 26 Then
                Result = 0
            ElseIf sum_am > 25 And sum_am < 50 Then
                Result = 1
            Else
                Result = 2
            End If
        Else
            If sum_am < 20 Then
                Result = 0
            ElseIf sum_am > 19 And sum_am < 36 Then
                Result = 1
            Else
                Result = 2
            End If
        End If
        Return Result
    End Function
    Public Function F_boli(ByVal strw As String, ByVal strlst As String, ByVal lot As Integer)
        Dim i As Integer
        Dim sum_boli As Integer = 0
        Dim Result As Integer = 0
        ' Adds the distances between numbers at the same positions of strw and strlst. strlst is
        ' read at strw's offsets, so a shorter strlst reads missing numbers as 0. Example: "01 03
        ' 06 09 11" against "02 03 07 08 10" gives 4, which is bucket 0 for both lots (lot 1 cuts
        ' at 18 and 33, other lots at 10 and 21).
        For i = 1 To strw.Length Step 3
            sum_boli += Math.Abs(Val(Mid(strw, i, 2)) - Val(Mid(strlst, i, 2)))
        Next
        If lot = 1 Then
            If sum_boli < 18 Then
                Result = 0
            ElseIf sum_boli > 17 And sum_boli < 33 Then
                Result = 1
            Else
                Result = 2
            End If
        Else
            If sum_boli < 10 Then
                Result = 0
            ElseIf sum_boli > 9 And sum_boli < 21 Then
                Result = 1
            Else
                Result = 2
            End If
        End If
        Return Result
    End Function
    Public Function F_Acss(ByVal strw As String, ByVal strlst As String, ByVal lot As Integer)
        Dim am_acss As Integer = 0
        Dim Result As Integer = 0
        ' All three parts use kd 1 and F_AC's default count of 5, so both strings must be in
        ' two-digit form whatever lot is. Example: strw "01 02 04 08 11" with strlst "02 03 07 08
        ' 10" gives 4 + 1 + 3 = 8, which is bucket 0 for lot 1 (cuts at 11 and 22) and 1 otherwise
        ' (cuts at 7 and 15).
        am_acss = F_AC(strw, 1) + F_slant(strw, strlst, 1) + F_scatter(strw, 1)
        If lot = 1 Then
            If am_acss < 11 Then
                Result = 0
            ElseIf am_acss > 10 And am_acss < 22 Then
                Result = 1
            Else
                Result = 2
            End If
        Else
            If am_acss < 7 Then
                Result = 0
            ElseIf am_acss > 6 And am_acss < 15 Then
                Result = 1
            Else
                Result = 2
            End If
        End If
        Return Result
    End Function
#End Region
End Class
