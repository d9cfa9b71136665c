Imports pelnodexModCommon.modCommon
Imports pelnodexCalculateStructure.clsCalculateStructure

'// 세부내역서 저장분(detaillist, detailitemlist, detailcodelist, detaildiseaselist)과 jy 행을 레코드로 읽는다.
'// 필드 이름 = 컬럼 이름에서 접두어(dl_, dil_, dcl_, ddl_, jy_)를 뗀 것(대소문자 무시)
Public Class clsCalculate

    Public Function detailListReadFromDr(ByVal r As DataRow) As detailListRecord
        Return dlMap(Dic(r))
    End Function

    Public Sub detailListReadFromAuto(ByVal dlAuto As Double, ByRef dlR As detailListRecord)
        ' When no detaillist row has this dl_auto, FirstOrDefault gives Nothing and dlMap returns
        ' an initialized record: Auto 0, empty strings, no exception.
        dlR = dlMap(Sel("SELECT * FROM detaillist WHERE dl_auto = @a", dlAuto).FirstOrDefault())
    End Sub

    Public Function detailItemListReadFromAuto(ByVal dlAuto As Double, ByRef dilR As detailItemListRecord) As Boolean
        Dim v = Sel("SELECT * FROM detailitemlist WHERE dil_dlauto = @a", dlAuto).FirstOrDefault()
        ' Fill runs before the Nothing check, so dilR is an initialized record even when the
        ' function returns False.
        dilR = Fill(Of detailItemListRecord)(v, "dil_")
        If v Is Nothing Then Return False
        '// 항목별 5개 컬럼: dil_g{s} 본인, dil_g{s}chung 공단, dil_g{s}all 전액본인, dil_b{s} 비급여, dil_s_{s} 선택
        Dim o As ValueType = dilR
        For Each f In GetType(detailItemListRecord).GetFields()
            If f.FieldType IsNot GetType(snTotalSubRecord) Then Continue For
            ' The field name loses its trailing R and is lowercased. For example, jinR reads
            ' dil_gjin, dil_gjinchung, dil_gjinall, dil_bjin and dil_s_jin.
            Dim s As String = LCase(f.Name.Substring(0, f.Name.Length - 1))
            Select Case s
                Case "hsisul", "hmulri", "hchupyak" : s = "han" & s.Substring(1)
                Case "total" : s = "chong"
            End Select
            ' chongKumak is never read here and stays 0. All five columns must exist, because the
            ' dictionary indexer throws KeyNotFoundException for a missing key.
            Dim g As New snTotalSubRecord
            g.bonKumak = Conv(v("dil_g" & s), GetType(Double))
            g.chungKumak = Conv(v("dil_g" & s & "chung"), GetType(Double))
            g.allKumak = Conv(v("dil_g" & s & "all"), GetType(Double))
            g.bigupKumak = Conv(v("dil_b" & s), GetType(Double))
            g.selectKumak = Conv(v("dil_s_" & s), GetType(Double))
            f.SetValue(o, g)
        Next
        dilR = o
        Return True
    End Function

    Public Sub detailCodeListReadFromAuto(ByVal dlAuto As Double, ByRef dclR() As detailCodeListRecord)
        dclR = Lines(Of detailCodeListRecord)("detailcodelist", "dcl_", dlAuto)
    End Sub

    Public Sub detailDiseaseListReadFromAuto(ByVal dlAuto As Double, ByRef ddlR() As detailDiseaseListRecord)
        ddlR = Lines(Of detailDiseaseListRecord)("detaildiseaselist", "ddl_", dlAuto)
    End Sub

    Public Function jyReadFromRs(ByVal r As DataRow) As jyRecord
        Dim jyR As jyRecord = Fill(Of jyRecord)(Dic(r), "jy_")
        ' mIlto has no column of its own; it takes Dup's value after the fill.
        jyR.mIlto = jyR.Dup
        Return jyR
    End Function

    '// 면허번호와 코로나 금액은 dl_etc1~3 에 저장된다 (frmAccountDetail.detailListSave)
    Private Function dlMap(ByVal v As IDictionary(Of String, Object)) As detailListRecord
        Dim dlR As detailListRecord = Fill(Of detailListRecord)(v, "dl_")
        ' These assignments run after Fill, so the Etc values win. An empty or non-numeric Etc2 or
        ' Etc3 gives 0; for example, "1500" gives 1500.
        dlR.Meonheo = dlR.Etc1
        dlR.coronaBigupKumak = If(IsNumeric(dlR.Etc2), CDbl(dlR.Etc2), 0)
        dlR.coronaBigupJiwonKumak = If(IsNumeric(dlR.Etc3), CDbl(dlR.Etc3), 0)
        Return dlR
    End Function

    '// 1부터 seq 순, (0)은 빈 레코드
    Private Function Lines(Of T)(ByVal sTable As String, ByVal sPre As String, ByVal dlAuto As Double) As T()
        Dim l = Sel("SELECT * FROM " & sTable & " WHERE " & sPre & "dlauto = @a ORDER BY " & sPre & "seq", dlAuto)
        ' A VB array bound is the upper index. Three rows give a(0) empty and a(1) to a(3) in seq
        ' order; no rows give a one-element array.
        Dim a(l.Count) As T
        For i As Integer = 0 To l.Count
            a(i) = Fill(Of T)(If(i = 0, Nothing, l(i - 1)), sPre)
        Next
        Return a
    End Function

    Private Function Fill(Of T)(ByVal v As IDictionary(Of String, Object), ByVal sPre As String) As T
        ' The value is held as ValueType so that the reflected Initialize and SetValue change the
        ' same box. T needs a public parameterless Initialize, or Invoke is called on Nothing and
        ' throws.
        Dim o As ValueType = Activator.CreateInstance(GetType(T))
        GetType(T).GetMethod("Initialize").Invoke(o, Nothing)
        For Each f In GetType(T).GetFields()
            ' The key is prefix plus field name, for example dl_ with Chart gives dl_chart. Fields
            ' without a column keep their Initialize value.
            If v IsNot Nothing AndAlso v.ContainsKey(sPre & f.Name) Then f.SetValue(o, Conv(v(sPre & f.Name), f.FieldType))
        Next
        Return CObj(o)
    End Function

    Private Function Conv(ByVal x As Object, ByVal t As Type) As Object
        ' Null or DBNull becomes "" for String targets and 0 for all others.
        If x Is Nothing OrElse IsDBNull(x) Then x = If(t Is GetType(String), "", CObj(0))
        If t Is GetType(String) Then Return CStr(x)
        ' Val reads the leading number: "12abc" gives 12 and "" gives 0. ChangeType to Integer
        ' then rounds half to even, so "2.5" gives 2.
        If TypeOf x Is String Then x = Val(x)
        Return Convert.ChangeType(x, t)
    End Function

    Private Function Dic(ByVal r As DataRow) As IDictionary(Of String, Object)
        Return r.Table.Columns.Cast(Of DataColumn)().ToDictionary(Function(c) c.ColumnName, Function(c) r(c), StringComparer.OrdinalIgnoreCase)
    End Function

    Private Function Sel(ByVal sSql As String, ByVal dlAuto As Double) As List(Of IDictionary(Of String, Object))
        ' Each row is copied into a case-insensitive Dictionary, so later lookups match columns
        ' regardless of case. @a is bound from the anonymous object's a property.
        Return DpQuery(Of Object)(myCon, sSql, New With {.a = dlAuto}, WSREC.DBDir).
            Select(Function(x) CType(New Dictionary(Of String, Object)(CType(x, IDictionary(Of String, Object)), StringComparer.OrdinalIgnoreCase), IDictionary(Of String, Object))).ToList()
    End Function
End Class
