Imports pelnodexVarSetup.clsVarSetup

Namespace pelnodexModCommon
    Partial Public Module modCommon

        ''' <summary>
        ''' The stamp is a fixed 14-digit yyyyMMddHHmmss string in local time, so a time of 15:05:09
        ''' ends it in 150509, and comparing stamps as strings follows time order.
        ''' </summary>
        Private Function NowStamp() As String
            Return Format(Now, "yyyyMMddHHmmss")
        End Function

        ''' <summary>
        ''' The row starts with an empty ll_outdate, which LoginLogInsert_Out fills later by
        ''' matching ll_auto. ID and name are trimmed, and appending "" turns Nothing into an empty
        ''' string.
        ''' </summary>
        Public Function LoginLogInsert(user As userRecord, program As String) As Double
            Return PrmExecute("INSERT INTO loginlog (ll_id, ll_name, ll_program, ll_indate, ll_outdate) VALUES (@p0, @p1, @p2, @p3, '')",
                              WSREC.DBDir, Trim(user.ID & ""), Trim(user.Name & ""), program, NowStamp())
        End Function

        Public Sub LoginLogInsert_Out(plogAuto As Double)
            ' If plogAuto matches no ll_auto, the UPDATE changes no row and nothing signals it.
            PrmExecute("UPDATE loginlog SET ll_outdate = @p0 WHERE ll_auto = @p1", WSREC.DBDir, NowStamp(), plogAuto)
        End Sub

        ' 프로그램 사용권한: userauth 에 (ID, 프로그램) 행이 있고 ua_level > 0. showMsg 이면 거부 시 알림
        Public Function authReadFromID(user As userRecord, program As String, showMsg As Boolean) As Boolean
            ' Val turns an empty or non-numeric ua_level into 0, which fails the > 0 test, so only
            ' a level of 1 or more grants use.
            If Val(PrmValue("SELECT ua_level FROM userauth WHERE ua_id = @p0 AND ua_program = @p1", WSREC.DBDir, Trim(user.ID & ""), program)) > 0 Then Return True
            If showMsg Then Msg("[" & program & "] 사용 권한이 없습니다.", MessageBoxButtons.OK, 1, "")
            Return False
        End Function

        Public Sub ErrLog2(message As String, p2 As Boolean)
            ' When APPPATH is blank, the log folder goes under the application's base directory
            ' instead.
            Dim dir As String = Path.Combine(If(Trim(APPPATH & "") = "", AppDomain.CurrentDomain.BaseDirectory, APPPATH), "ErrLog")
            ' CreateDirectory does nothing when the folder already exists, so this runs safely on
            ' every call.
            Directory.CreateDirectory(dir)
            ' There is one file per calendar day, named yyyyMMdd.log, and each call appends one
            ' line that starts with the 14-digit stamp.
            File.AppendAllText(Path.Combine(dir, Format(Now, "yyyyMMdd") & ".log"), NowStamp() & " " & message & vbCrLf)
        End Sub

        Public Function Msg(text As String, Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional p3 As Integer = 1, Optional caption As String = "") As DialogResult
            ' Only text, caption and buttons reach MessageBox, so p3 has no effect on the dialog.
            Return MessageBox.Show(text, caption, buttons)
        End Function

        ' 이미 열린 같은 이름의 폼: closeForm 이면 닫는다
        Public Sub FormActing(formName As String, p2 As Boolean, closeForm As Boolean)
            ' The open forms are copied to a list first, because closing a form changes
            ' Application.OpenForms while it is being enumerated.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' A form matches on its Name or its type name. When closeForm is False, nothing
                ' happens, whatever p2 is.
                If (f.Name = formName OrElse f.GetType().Name = formName) AndAlso closeForm Then f.Close()
            Next
        End Sub

        ' APPPATH 의 dllFile 이 있으면 거기서, 없으면 로드된 어셈블리(다음으로 lib 폴더의 dll)에서 className 클래스를 만든다
        Public Function DllReflection(dllFile As String, className As String) As Object
            Dim t As Type = Nothing
            Dim f As String = Path.Combine(APPPATH & "", dllFile)
            ' The file in APPPATH is tried only when APPPATH is non-blank and the file exists. A
            ' load failure here reaches the caller, unlike in the folder scan below.
            If Trim(APPPATH & "") <> "" AndAlso File.Exists(f) Then t = TypeSeek(Assembly.LoadFrom(f), className)
            If t Is Nothing Then
                ' The first loaded assembly that has a matching type wins.
                For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                    t = TypeSeek(a, className)
                    If t IsNot Nothing Then Exit For
                Next
            End If
            If t Is Nothing Then
                ' This scans every dll next to this module's assembly and reuses f as the loop
                ' variable. Each load error is swallowed so the scan goes on.
                For Each f In Directory.GetFiles(Path.GetDirectoryName(GetType(modCommon).Assembly.Location), "*.dll")
                    Try
                        t = TypeSeek(Assembly.LoadFrom(f), className)
                    Catch
                    End Try
                    If t IsNot Nothing Then Exit For
                Next
            End If
            If t Is Nothing Then Throw New TypeLoadException(className & " (" & dllFile & ") 를 찾을 수 없습니다.")
            ' The found type needs a public parameterless constructor, or Activator.CreateInstance
            ' throws.
            Return Activator.CreateInstance(t)
        End Function

        Private Function TypeSeek(a As Assembly, className As String) As Type
            Dim ts() As Type
            Try
                ' ReflectionTypeLoadException still gives the types that did load, with Nothing
                ' entries that the filter below drops. Any other failure makes this assembly count
                ' as having no match.
                ts = a.GetTypes()
            Catch ex As ReflectionTypeLoadException
                ts = ex.Types
            Catch
                Return Nothing
            End Try
            ' Only concrete classes match, by short Name or by FullName, so "frmX" finds
            ' "Ns.frmX". The first match in array order is returned.
            Return ts.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.IsClass AndAlso Not x.IsAbstract AndAlso
                                         (x.Name = className OrElse x.FullName = className))
        End Function

        ' 이 PC(MachineName)의 설정 한 줄
        Public Function clientSetupRead(section As String, item As String) As String
            ' The key includes Environment.MachineName, so each PC reads its own value for the
            ' same section and item.
            Return PrmValue("SELECT cs_value FROM clientsetup WHERE cs_pc = @p0 AND cs_section = @p1 AND cs_item = @p2",
                            WSREC.DBDir, Environment.MachineName, section, item)
        End Function

        Public Function Getimg_Seal(saup As String) As Image
            Dim dt As DataTable = PrmSelect("SELECT si_image FROM sealimage WHERE si_saup = @p0", WSREC.DBDir, Trim(saup & ""))
            ' No row, a NULL column or an empty byte array all give Nothing.
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Dim b() As Byte = dt.Rows(0)(0)
            If b.Length = 0 Then Return Nothing
            ' Image.FromStream needs its stream to stay open for the image's lifetime. Copying
            ' into a new Bitmap lets both the stream and the decoded image be disposed here.
            Using ms As New MemoryStream(b), img As Image = Image.FromStream(ms)
                Return New Bitmap(img)
            End Using
        End Function

    End Module
End Namespace
