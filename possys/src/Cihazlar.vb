' Imports cash-register transaction logs of several device formats into the database. A reader per
' format builds the log path from a folder, a date string and a code. It then reads either the
' bytes added since the offset kept per device in sys_okuma or the whole file, and passes the text
' to the matching _Kayit parser; the incremental readers rewrite the offset only after the parser
' returns. The comma-separated parsers split lines with Str_Parcala and carry the current
' receipt's state in locals from line to line, so a log's lines must arrive in receipt order; the
' IBM parser reads fixed columns and the Oli7000 parser tab-separated fields. Headers go to
' sys_hrmas, item lines to sys_hrsdet and payments to sys_hrndet (the IPTAL file uses sys_hrimas,
' sys_hrisdet and sys_hrindet), and most readers report progress to a ListBox through Listeye_Yaz
' and the shared counter Say.
Imports eyaz.eyazdll4


''' <summary>
''' Rows written here are found again by a_cihaz, the a_tarih string passed through TR2UK, and
''' a_saat alone; every later UPDATE and DELETE uses those three values, so two receipts of one
''' device with the same date and time text are updated and deleted together.
''' </summary>
Module Cihazlar

    ''' <summary>
    ''' Say numbers the messages Listeye_Yaz adds and counts down from this start value; being
    ''' module-level, the numbering runs on across every reader and every ListBox passed in, and it
    ''' is reset inside Listeye_Yaz.
    ''' </summary>
    Public Say As Long = 9999

    ''' <summary>
    ''' Reads today's Inter log incrementally: the date comes from TTAR.TARIH, not from a parameter,
    ''' and nothing is written to a ListBox. It returns False when the file cannot be measured, when
    ''' its size equals the stored offset, or when reading fails, each time without touching
    ''' sys_okuma; it returns True once Inter_Hareket_Kayit has run and the offset has been stored.
    ''' Dyol is prefixed to the file name as it stands, so a folder path must end with its
    ''' separator.
    ''' </summary>
    Public Function Inter_Hareket_Al(Cihaz As Long, Dyol As String, C_Kod As String) As Boolean
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""
        ' The date string is cut by position, characters 1–2, 4–5 and 9–10. With pieces "12",
        ' "34", "56" and C_Kod "K1" the path below becomes Dyol & "HR123456.K1".
        TT = Trim(Mid(eyaz.eyazdll4.TTAR.TARIH(), 1, 2))
        TA = Trim(Mid(eyaz.eyazdll4.TTAR.TARIH(), 4, 2))
        TG = Trim(Mid(eyaz.eyazdll4.TTAR.TARIH(), 9, 2))
        ' Each piece is trimmed and then left-padded to two characters: " 7" becomes "7" and then
        ' "07", and a piece past the end of a short string comes back empty and becomes "0".
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        ' The sys_okuma row of this device holds a_byte, the number of bytes of the log already
        ' imported, and a_zaman, the date and time of that import. The device id is concatenated
        ' unquoted, as a number.
        KOMUT = ""
        KOMUT = "SELECT a_cihaz, a_byte, a_zaman"
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma"
        KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        ' Only row 0 of the result is looked at. The stored offset is held as Integer here while
        ' the file size below is Long.
        D_Sayi = NULN(T_S, 0, "a_byte")
        ' a_zaman starts with the date of the log that a_byte was counted in. A log of
        ' another date is read from its start.
        If Left(NULA(T_S, 0, "a_zaman"), 10) <> eyaz.eyazdll4.TTAR.TARIH() Then D_Sayi = 0

        Dim Dsize As Long = 0
        ' FileLen doubles as the existence check: a missing or unreadable path ends the call here
        ' with the stored offset untouched.
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Return False
        End Try

        ' Three cases follow from the stored offset and the size. With a_byte 1200: a file of 1200
        ' bytes means nothing new; a file of 1500 reads bytes 1201 to 1500; a file of 800, smaller
        ' than the offset, resets it to 0 and reads all 800 bytes again.
        If D_Sayi = Dsize Then
            Return False
        Else
            If D_Sayi > Dsize Then D_Sayi = 0
            Try
                ' FreeFile hands out a file number not in use, so this open does not collide with
                ' other files opened through the Visual Basic file functions.
                Dosya_Fare = FreeFile()
                ' Each pass positions on record q and appends one Char. Records count from 1, so
                ' the loop runs from the byte after the stored offset up to the file size.
                FileOpen(Dosya_Fare, D_Yol, OpenMode.Random, OpenAccess.Read, , 1)
                For q = D_Sayi + 1 To Dsize
                    Seek(Dosya_Fare, q)
                    FileGet(Dosya_Fare, S_Kimden, -1)
                    S_Veri = S_Veri & S_Kimden
                Next
                FileClose(Dosya_Fare)
            Catch ex As Exception
                ' A read error closes the handle and returns before the parser or the offset
                ' update, so the next call tries the same byte range again.
                FileClose(Dosya_Fare)
                Return False
            End Try
            ' The parser runs before the offset is stored. If it throws, a_byte keeps its old
            ' value and the next call reads the same bytes again, inserting again whatever rows
            ' were written before the exception.
            Inter_Hareket_Kayit(Cihaz, S_Veri)
            KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma "
            KOMUT = KOMUT & " SET "
            KOMUT = KOMUT & " a_byte  = " & Dsize & ","
            ' a_zaman is written as the date string, a space and the long time. The next call
            ' compares only its first 10 characters with the whole date string, so the two match
            ' only when that string is exactly 10 characters long; otherwise the offset is taken
            ' as another day's and reading restarts at byte 0.
            KOMUT = KOMUT & " a_zaman = '" & eyaz.eyazdll4.TTAR.TARIH() & " " & Now.ToLongTimeString & "'"
            KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
            eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            Return True
        End If
    End Function

    ''' <summary>
    ''' An incremental import of the EsPos4000 log for the given date. a_byte is keyed by device
    ''' only, not by file, so a_zaman keeps the date of the log it was counted in.
    ''' </summary>
    Public Sub EsPos4000_Hareket_Al(Cihaz As Long, Dyol As String, C_Kod As String, XTarih As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        ' Same incremental scheme as the Function version above, but XTarih names both the log to
        ' read and the date the stored offset must carry, and outcomes are reported to Lst: a
        ' missing file and an unchanged file each add one message, while a successful import adds
        ' none.
        TT = Trim(Mid(XTarih, 1, 2))
        TA = Trim(Mid(XTarih, 4, 2))
        TG = Trim(Mid(XTarih, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        KOMUT = ""
        KOMUT = "SELECT a_cihaz, a_byte, a_zaman"
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma"
        KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        D_Sayi = NULN(T_S, 0, "a_byte")
        ' a_zaman starts with the date of the log that a_byte was counted in. A log of
        ' another date is read from its start.
        If Left(NULA(T_S, 0, "a_zaman"), 10) <> XTarih Then D_Sayi = 0

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        If D_Sayi = Dsize Then
            Listeye_Yaz("Dosyada Değişiklik Yok", Lst)
            Exit Sub
        Else
            If D_Sayi > Dsize Then D_Sayi = 0
            Dosya_Fare = FreeFile()
            FileOpen(Dosya_Fare, D_Yol, OpenMode.Random, OpenAccess.Read, , 1)
            For q = D_Sayi + 1 To Dsize
                Seek(Dosya_Fare, q)
                FileGet(Dosya_Fare, S_Kimden, -1)
                S_Veri = S_Veri & S_Kimden
            Next
            FileClose(Dosya_Fare)

            ' Only the new bytes reach the parser, and its receipt state starts empty on every
            ' call, so a receipt split across two imports is parsed as two pieces.
            EsPos4000_Hareket_Kayit(Cihaz, S_Veri)

            KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma "
            KOMUT = KOMUT & " SET "
            KOMUT = KOMUT & " a_byte  = " & Dsize & ","
            KOMUT = KOMUT & " a_zaman = '" & XTarih & " " & Now.ToLongTimeString & "'"
            KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
            ' The offset is stored with XTarih rather than today's date, so importing an older
            ' day's log makes the stored offset belong to that day, and the next call for a
            ' different date starts from byte 0.
            eyaz.eyazdll4.SQL_KOS(KOMUT, False)

        End If


    End Sub

    ''' <summary>
    ''' Imports the whole EsPos4000 log for XTarih in one pass. It neither reads nor writes
    ''' sys_okuma, so the incremental reader's offset is unaffected, and nothing is deleted
    ''' beforehand: each call inserts the log's rows again. FileLen only checks that the file
    ''' exists; its size is not used.
    ''' </summary>
    Public Sub EsPos4000_Hareket_Al_Butun(Cihaz As Long, Dyol As String, C_Kod As String, XTarih As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(XTarih, 1, 2))
        TA = Trim(Mid(XTarih, 4, 2))
        TG = Trim(Mid(XTarih, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        Dosya_Fare = FreeFile()
        S_Veri = ""
        ' LineInput drops each line's terminator; appending vbCrLf restores it, so every line,
        ' including a last line without a terminator, ends in vbCrLf and is seen by the parser. A
        ' file holding A, CR LF, B becomes A, CR LF, B, CR LF and yields two lines.
        FileOpen(Dosya_Fare, D_Yol, OpenMode.Input, OpenAccess.Read, , -1)
        Do While Not EOF(Dosya_Fare)
            S_Veri = S_Veri & LineInput(Dosya_Fare) & vbCrLf

        Loop
        FileClose(Dosya_Fare)
        EsPos4000_Hareket_Kayit(Cihaz, S_Veri)
        Listeye_Yaz("Hareketler Aktarıldı : " & D_Yol, Lst)
    End Sub

    ''' <summary>
    ''' Parses EsPos4000 log text: lines end in vbCrLf, fields are comma-separated, and field 4 is
    ''' the record tag. State for the current receipt lives in locals between lines: FIS or FAT set
    ''' the receipt number and cashier, TAR inserts the header with them, TOP sets its total, SAT
    ''' and IPT add item rows, NAK, KRD and KCK add payment rows, and SON finishes the receipt and
    ''' clears the state. A tag matching none of these writes nothing.
    ''' </summary>
    Public Sub EsPos4000_Hareket_Kayit(Cihaz As Long, ByRef V As String)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim S_V As String = ""
        Dim A_V As String = ""
        Dim SS As Integer = 0
        Dim YY As Integer = 0
        Dim VV As Integer = 0
        Dim DZ As Integer = 0
        Dim D_Y(50) As String
        Dim F_N As String = ""
        Dim F_T As String = ""
        Dim F_A As String = ""
        Dim F_S As String = ""
        Dim F_F As String = ""
        Dim T_TUTAR As Double = 0
        Dim S_B_KOD As String = ""
        Dim S_V_KOD As String = ""
        Dim S_V_MIK As String = ""
        Dim D_CK As String = ""
        Dim D_C_T_T As String = ""
        Dim D_C_T_A As String = ""
        Dim D_CK_T As String = ""
        Dim D_NAK_V As Double = 0

        Dim S_MIK As Double = 0
        Dim S_FIY As Double = 0
        Dim S_TUT As Double = 0

        Dim S_SIR As Integer = 0
        Dim N_SIR As Integer = 0

        Dim AA_K As String = ""
        Dim AA_M As String = ""
        Dim AA_K_A As String = ""
        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        AA_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo")
        AA_M = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik")
        S_V = V
        ' Each pass takes the text before the first vbCrLf as one line and then cuts that line and
        ' its two terminator characters from the front of S_V. Text after the last vbCrLf is not
        ' parsed, and a V without any vbCrLf returns at once: "L1", CR LF, "L2" yields only L1.
        VV = InStr(S_V, vbCrLf)
        DZ = 0
        If VV = 0 Then Exit Sub
        While VV <> 0
            A_V = Mid(S_V, 1, VV - 1)
            Str_Parcala(D_Y, A_V, ",")
            ' SON is handled while F_T and F_S still hold this receipt's key; the deletes and
            ' updates below depend on that, so they must stay ahead of the reset at the end of
            ' this block.
            If D_Y(4) = "SON" Then
                ' A field 7 starting with "BIP" removes the receipt's header, item and payment
                ' rows; otherwise a non-empty field 6 becomes the header's a_carikod.
                If Mid(Trim(D_Y(7)), 1, 3) = "BIP" Then
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Else
                    AA_K_A = Sql_Metin(Trim(D_Y(6)))
                    If AA_K_A <> "" Then
                        KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                        KOMUT = KOMUT & " SET "
                        KOMUT = KOMUT & " a_carikod = '" & AA_K_A & "' "
                        KOMUT = KOMUT & " WHERE "
                        KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                        KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                        KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                        eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    End If
                End If
                ' a_nettut is derived for the receipt's item rows once all of them are in. SAT
                ' rows were inserted with a_intut 0, so their a_nettut equals a_tutar; IPT rows
                ' leave a_intut to the column's default.
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_nettut = a_tutar - a_intut "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                ' The reset clears the receipt key and counters, but T_TUTAR, D_C_T_T and D_C_T_A
                ' keep their values; the last two hold the previous TAR key for KCK lines.
                F_N = "" : F_F = "" : F_A = "" : D_CK = "" : F_T = "" : F_S = ""
                S_B_KOD = "" : S_V_MIK = "" : S_V_KOD = "" : D_CK_T = "" : AA_K_A = ""
                S_SIR = 0 : N_SIR = 0
                S_MIK = 0 : S_FIY = 0 : S_TUT = 0 : D_NAK_V = 0
            End If

            ' FIS and FAT only fill locals; the header row is written at TAR, so these lines must
            ' come before TAR for their values to reach it. D_CK becomes a_fisno and F_A
            ' a_kasiyer; for FIS, F_A is the first three characters of field 5.
            If D_Y(4) = "FIS" Then
                F_N = "FIS"
                D_CK = Sql_Metin(Trim(D_Y(6)))
                F_A = Sql_Metin(Trim(Mid(D_Y(5), 1, 3)))
            End If

            ' For FAT, field 7 holds two fixed 10-character parts: characters 1–10 go to D_CK and
            ' 11–20 to F_A, each trimmed and quote-doubled.
            If D_Y(4) = "FAT" Then
                F_N = "FAT"
                D_CK = Sql_Metin(Trim(Mid(D_Y(7), 1, 10)))
                F_A = Sql_Metin(Trim(Mid(D_Y(7), 11, 10)))
            End If

            If D_Y(4) = "TAR" Then
                ' Slashes become dots before TR2UK, so "12/34/56" is passed on as "12.34.56". F_T
                ' and F_S key every later statement until SON; the header starts with an empty
                ' a_carikod and a_tutar 0, which SON and TOP fill in.
                F_T = D_Y(5).Replace("/", ".")
                F_T = Sql_Metin(Trim(F_T))
                D_C_T_T = Trim(F_T)
                F_S = Sql_Metin(Trim(D_Y(6)))
                D_C_T_A = Sql_Metin(Trim(D_Y(6)))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & D_CK & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            ' kayıt yap

            If D_Y(4) = "TOP" Then
                ' Amounts in this log are in hundredths: field 6 "1250" gives a_tutar 12.5. Only
                ' the header is updated.
                T_TUTAR = Val(Trim(D_Y(6)))
                T_TUTAR = T_TUTAR / 100
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_tutar = " & T_TUTAR & ""
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "SAT" Then
                F_F = "SAT"
                ' S_SIR numbers the receipt's item rows, shared by SAT and IPT, from 1 after each
                ' SON.
                S_SIR = S_SIR + 1
                S_B_KOD = ""
                ' Field 5 packs two 6-character numbers: quantity in characters 1–6 and stock id
                ' in 7–12. "000002000123" gives S_MIK 2 and stock id 123, held as text in S_V_MIK.
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_V_KOD = Mid(D_Y(7), 1, 2)
                S_MIK = Val(Trim(Mid(D_Y(5), 1, 6)))
                ' The line total is characters 10–20 of field 6 in hundredths and the unit price
                ' is derived from it: "00000001500" there gives 15, and with quantity 2 a price of
                ' 7.5.
                S_TUT = Val(Trim(Mid(D_Y(6), 10, 11)))
                S_TUT = S_TUT / 100
                S_FIY = S_TUT / S_MIK

                Dim VDV As New DataTable
                KOMUT = ""
                KOMUT = "SELECT a_id,a_adi,a_barkod"
                KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "stok"
                KOMUT = KOMUT & " WHERE a_id=" & S_V_MIK
                ' The stock id from field 5 selects the stok row whose a_barkod goes into a_sbar;
                ' a_skod is written empty and a_sid gets the numeric id.
                VDV = eyaz.eyazdll4.SQL_TABLO(KOMUT, "ST", False)

                S_B_KOD = eyaz.eyazdll4.NULA(VDV, 0, "a_barkod")



                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_intut)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_B_KOD & "', "
                KOMUT = KOMUT & " " & Val(S_V_MIK) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & " ,"
                KOMUT = KOMUT & "  0  "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            ' IPT is parsed exactly as SAT and inserted with tag IPT, but its INSERT leaves out
            ' a_intut.
            If D_Y(4) = "IPT" Then
                F_F = "IPT"
                S_SIR = S_SIR + 1
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_V_KOD = Mid(D_Y(7), 1, 2)
                S_MIK = Val(Trim(Mid(D_Y(5), 1, 6)))
                S_TUT = Val(Trim(Mid(D_Y(6), 10, 11)))
                S_TUT = S_TUT / 100
                S_FIY = S_TUT / S_MIK

                Dim VDV As New DataTable
                KOMUT = ""
                KOMUT = "SELECT a_id,a_adi,a_barkod"
                KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "stok"
                KOMUT = KOMUT & " WHERE a_id=" & S_V_MIK
                VDV = eyaz.eyazdll4.SQL_TABLO(KOMUT, "ST", False)

                S_B_KOD = eyaz.eyazdll4.NULA(VDV, 0, "a_barkod")



                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_B_KOD & "', "
                KOMUT = KOMUT & " " & Val(S_V_MIK) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            ' N_SIR numbers the receipt's payment rows across NAK, KRD and KCK; NAK amounts are in
            ' hundredths and carry card code '0' and id 0.
            If D_Y(4) = "NAK" Then
                N_SIR = N_SIR + 1
                D_NAK_V = Val(Trim(D_Y(6)))
                D_NAK_V = D_NAK_V / 100
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'NAK', "
                KOMUT = KOMUT & " '" & 0 & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_NAK_V & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            If D_Y(4) = "KRD" Then
                Dim NDV As New DataTable
                N_SIR = N_SIR + 1
                ' Val keeps only the leading number of field 5, so a card code "07" is stored as
                ' "7" in a_nkod.
                D_CK_T = Val(D_Y(5))
                D_NAK_V = Val(Trim(D_Y(6))) / 100
                KOMUT = ""
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'KRD', "
                KOMUT = KOMUT & " '" & D_CK_T & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_NAK_V & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            If D_Y(4) = "KCK" Then
                ' KCK moves N_SIR on by two and writes a negative NAK row: field 6 "500" becomes
                ' -5. It is keyed by D_C_T_T and D_C_T_A, which SON does not clear, so a KCK line
                ' after SON still lands on the last TAR's receipt.
                N_SIR = N_SIR + 2
                D_NAK_V = Val(Trim(D_Y(6)))
                D_NAK_V = D_NAK_V / 100
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(D_C_T_T) & "', "
                KOMUT = KOMUT & " '" & D_C_T_A & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'NAK', "
                KOMUT = KOMUT & " '" & 0 & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_NAK_V * -1 & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            S_V = Mid(S_V, VV + 2, Len(S_V))
            VV = InStr(S_V, vbCrLf)
        End While

    End Sub

    ''' <summary>
    ''' Overload with the same incremental import as the Function version, but for the date in
    ''' L_TARIH and with outcomes reported to Lst. The read loop here has no Try, so an I/O error
    ''' reaches the caller with sys_okuma unchanged.
    ''' </summary>
    Public Sub Inter_Hareket_Al(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        TG = Trim(Mid(L_TARIH, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        KOMUT = ""
        KOMUT = "SELECT a_cihaz, a_byte, a_zaman"
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma"
        KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        D_Sayi = NULN(T_S, 0, "a_byte")
        ' a_zaman starts with the date of the log that a_byte was counted in. A log of
        ' another date is read from its start.
        If Left(NULA(T_S, 0, "a_zaman"), 10) <> L_TARIH Then D_Sayi = 0

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        If D_Sayi = Dsize Then
            Listeye_Yaz("Dosyada Değişiklik Yok", Lst)
            Exit Sub
        Else
            If D_Sayi > Dsize Then D_Sayi = 0
            Dosya_Fare = FreeFile()
            FileOpen(Dosya_Fare, D_Yol, OpenMode.Random, OpenAccess.Read, , 1)
            For q = D_Sayi + 1 To Dsize
                Seek(Dosya_Fare, q)
                FileGet(Dosya_Fare, S_Kimden, -1)
                S_Veri = S_Veri & S_Kimden
            Next
            FileClose(Dosya_Fare)

            Inter_Hareket_Kayit(Cihaz, S_Veri)

            KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma "
            KOMUT = KOMUT & " SET "
            KOMUT = KOMUT & " a_byte  = " & Dsize & ","
            ' a_zaman takes L_TARIH, so the next call for the same L_TARIH continues from this
            ' offset while a call for any other date starts from byte 0.
            KOMUT = KOMUT & " a_zaman = '" & L_TARIH & " " & Now.ToLongTimeString & "'"
            KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
            eyaz.eyazdll4.SQL_KOS(KOMUT, False)

        End If


    End Sub


    ''' <summary>
    ''' Imports the Inter cancellation file, named IPTAL.&lt;C_Kod&gt; in Dyol with no date in the
    ''' name. The whole file is read on every call and no offset is kept in sys_okuma, so each call
    ''' inserts its records again.
    ''' </summary>
    Public Sub Inter_Hareket_Al_Iptal(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim D_Yol As String = ""
        Dim A_Satirlar() As String
        Dim Ssayi As Long = 0


        D_Yol = "IPTAL" & "." & C_Kod
        D_Yol = Dyol & D_Yol

        Try
            ' ReadAllLines decodes with Encoding.Default and strips the line terminators, so
            ' Inter_Iptal_Kayit receives one array element per line instead of a text block.
            A_Satirlar = System.IO.File.ReadAllLines(D_Yol, System.Text.Encoding.Default)
        Catch ex As Exception
            Listeye_Yaz("Iptal Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        Inter_Iptal_Kayit(Cihaz, A_Satirlar)

        Listeye_Yaz("Iptal Hareketleri Aktarıldı : " & D_Yol, Lst)

    End Sub

    ''' <summary>
    ''' Parses the Inter cancellation file with the tag set of Inter_Hareket_Kayit, writing into
    ''' sys_hrimas, sys_hrisdet and sys_hrindet. Differences: the totals and discount spreading
    ''' happen on FIP instead of TOP, there is no ART tag, FIS, FAT and GPS keep the whole field 6
    ''' as the receipt number, and the TAR time is stored as read.
    ''' </summary>
    Public Sub Inter_Iptal_Kayit(Cihaz As Long, ByRef V() As String)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim HR_L As New DataTable
        Dim A_Satirlar() As String
        Dim A_S As String = ""
        Dim A_Say As Integer = 0
        Dim Ssayi As Integer = 0
        Dim D_Y(50) As String
        Dim C_K_K As String = ""
        Dim F_N As String = ""
        Dim F_F As String = ""
        Dim F_A As String = ""
        Dim F_S As String = ""
        Dim F_T As String = ""
        Dim T_TUTAR As Double = 0
        Dim D_Tutar As Double = 0

        Dim S_B_KOD As String = ""
        Dim S_V_KOD As String = ""
        Dim S_V_MIK As String = ""
        Dim K_KOD As String = ""

        Dim PK As String = ""
        Dim PI As Long = 0
        Dim IND As Double = 0

        Dim S_MIK As Double = 0
        Dim S_FIY As Double = 0
        Dim S_TUT As Double = 0
        Dim S_INDE As Double = 0
        Dim N_T_T As Double = 0

        Dim S_SIR As Integer = 0
        Dim N_SIR As Integer = 0

        Dim AA_K As String = ""
        Dim AA_M As String = ""

        Dim AA_K_A As String = ""
        Dim TAR_Say As Integer = 0

        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)

        ' The device's two prefix codes from sys_cihaz are used by BKD to strip a prefix from item
        ' codes.
        AA_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo")
        AA_M = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik")

        A_Satirlar = V
        Ssayi = A_Satirlar.Length
        A_Say = 0
        ' An empty file ends the call before any row is written.
        If Ssayi = 0 Then Exit Sub

        For i = 0 To A_Satirlar.Length - 1
            ' Lines are trimmed before splitting, and Str_Parcala puts the first field at index 1,
            ' so D_Y(4) is the fourth comma-separated field.
            A_S = Trim(A_Satirlar(i))
            Str_Parcala(D_Y, A_S, ",")


            If D_Y(4) = "SON" Then
                ' The customer code is fields 5 and 6 trimmed and joined: "AB" and "123" give
                ' "AB123". It is written to the header only when non-empty.
                AA_K_A = Sql_Metin(Trim(D_Y(5)) & Trim(D_Y(6)))
                If AA_K_A <> "" Then
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrimas "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_carikod = '" & AA_K_A & "' "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If

                ' The reset covers the key, the item and payment counters, IND, PK, PI and
                ' TAR_Say, so discount, cashier and the repeated-TAR check start fresh for the
                ' next receipt.
                F_N = "" : F_F = "" : F_A = "" : C_K_K = "" : F_T = "" : F_S = ""
                S_V_KOD = "" : S_V_MIK = "" : S_B_KOD = "" : K_KOD = ""
                AA_K_A = "" : PK = "" : PI = 0

                S_SIR = 0 : N_SIR = 0

                S_MIK = 0 : S_FIY = 0 : S_TUT = 0 : D_Tutar = 0 : IND = 0
                TAR_Say = 0
            End If

            ' IND sums the amounts of the receipt's IND lines; it is applied at FIP, so IND lines
            ' count only if they come before it.
            If D_Y(4) = "IND" Then IND = IND + Val(Trim(D_Y(6)))
            If D_Y(4) = "STC" Then
                ' PK is field 5 as a normalized number: "0042" goes through Val and Str to " 42"
                ' and is trimmed to "42". PI takes the numeric value of what VT_BILGI returns for
                ' the personel table, a_kod, a_id and PK. Both are written on every later BKD row
                ' of the receipt.
                PK = Trim(Str(Val(Trim(D_Y(5)))))
                PI = Val(eyaz.eyazdll4.VT_BILGI(eyaz.eyazdll4.KUL.tfrm & "personel", "a_kod", "a_id", PK))
            End If

            ' FIS, FAT and GPS only set the receipt type, F_A (later a_kasiyer) and C_K_K (later
            ' a_fisno); they must come before TAR, which writes the header.
            If D_Y(4) = "FIS" Then
                F_N = "FIS"
                F_A = Sql_Metin(D_Y(5))
                C_K_K = Sql_Metin(D_Y(6))
            End If

            If D_Y(4) = "FAT" Then
                F_N = "FAT"
                F_A = Sql_Metin(D_Y(5))
                C_K_K = Sql_Metin(D_Y(6))
            End If

            If D_Y(4) = "GPS" Then
                F_N = "GPS"
                F_A = Sql_Metin(D_Y(5))
                C_K_K = Sql_Metin(D_Y(6))
            End If

            If D_Y(4) = "TAR" Then
                ' A second TAR before SON removes the rows stored under the previous key before
                ' the key is replaced, so the rows of an earlier TAR in the same receipt do not
                ' stay. TAR_Say is set to 1 below and back to 0 by SON.
                If TAR_Say = 1 Then
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrimas "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrindet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                End If
                TAR_Say = 1
                F_T = Sql_Metin(D_Y(5).Replace("/", "."))
                F_S = Sql_Metin(D_Y(6))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrimas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & C_K_K & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)

            End If

            ' FIP closes the totals: field 6 is the receipt total as written, with no division by
            ' 100 in this format, stored with the summed discount. The discount percentage S_INDE
            ' is IND * 100 / (total + IND): with total 90 and IND 10 it is 10.
            If D_Y(4) = "FIP" Then
                T_TUTAR = Val(Trim(D_Y(6)))
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrimas "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_tutar   = " & T_TUTAR & ", "
                KOMUT = KOMUT & " a_indirim = " & IND & ""
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                N_T_T = T_TUTAR + IND

                ' A receipt without discount, or one whose total plus discount is 0, gets zero
                ' discount on every item row; this branch also keeps the division below from
                ' dividing by zero.
                If IND = 0 Or N_T_T = 0 Then
                    S_INDE = 0
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_inyuz   = " & 0 & ", "
                    KOMUT = KOMUT & " a_intut   = " & 0 & " "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Else
                    S_INDE = (IND * 100) / N_T_T
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_inyuz   = " & S_INDE & " "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet "
                    KOMUT = KOMUT & " SET "
                    ' Each item row gets a share of the discount in proportion to its own a_tutar:
                    ' with S_INDE 10, a row of 50 gets a_intut 5. The update acts on rows already
                    ' inserted, so FIP must follow the receipt's BKD lines.
                    KOMUT = KOMUT & " a_intut   = (a_tutar / 100) * " & S_INDE & ""
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                End If
                ' The net per row follows: the row of 50 above ends with a_nettut 45, and with no
                ' discount a_nettut equals a_tutar.
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_nettut = a_tutar - a_intut "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            'SATIR

            If D_Y(4) = "SAT" Then
                ' SAT, GAL and IPT only stage an item; nothing is written until the BKD line that
                ' follows. Field 5 "000003000045" gives quantity 3 and stock id 45, and field 6
                ' "011200" gives code piece "1" and total 1200, so the price is 400.
                F_F = "SAT"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK

            End If
            If D_Y(4) = "GAL" Then
                F_F = "GAL"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK

            End If
            If D_Y(4) = "IPT" Then
                F_F = "IPT"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK
            End If

            ' BKD writes the staged item, using the tag, quantity, price and total of the latest
            ' SAT, GAL or IPT. Those values are not cleared after use, so two BKD lines after one
            ' SAT both get its figures.
            If D_Y(4) = "BKD" Then
                S_SIR = S_SIR + 1

                ' The item code is fields 5 and 6 joined without a separator.
                S_V_KOD = D_Y(5) & D_Y(6)

                ' A known prefix is cut from the code: the a_oe_klo value when it is set, and
                ' a_oe_mik only when a_oe_klo is empty. With "29" and code "2912345" the code
                ' becomes "12345"; a code not starting with the prefix is kept whole.
                If AA_K <> "" Then
                    If Mid(S_V_KOD, 1, Len(AA_K)) = AA_K Then S_V_KOD = Mid(S_V_KOD, Len(AA_K) + 1, Len(S_V_KOD))
                Else
                    If AA_M <> "" Then If Mid(S_V_KOD, 1, Len(AA_M)) = AA_M Then S_V_KOD = Mid(S_V_KOD, Len(AA_M) + 1, Len(S_V_KOD))
                End If


                ' If a stoklot row has this code as its lot name, the stok barcode it links to
                ' replaces the code; otherwise the stripped code is kept. The N'...' literal
                ' passes the comparison text as Unicode.
                KOMUT = "SELECT " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi, " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid, " & eyaz.eyazdll4.KUL.tfrm & "stok.a_barkod"
                KOMUT = KOMUT & " FROM "
                KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stoklot INNER JOIN"
                KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stok ON " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid = " & eyaz.eyazdll4.KUL.tfrm & "stok.a_id"
                KOMUT = KOMUT & " WHERE (" & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi = N'" & Sql_Metin(S_V_KOD) & "')"
                HR_L = SQL_TABLO(eyaz.eyazdll4.B_SQL, KOMUT, "T", False)
                If HR_L.Rows.Count <> 0 Then
                    S_V_KOD = eyaz.eyazdll4.NULA(HR_L, 0, "a_barkod")
                End If
                ' The value is quote-doubled again here because a barcode taken from the lookup
                ' has not been through Sql_Metin.
                S_V_KOD = Sql_Metin(S_V_KOD)

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrisdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perkod, a_perid)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_V_KOD & "', "
                KOMUT = KOMUT & " " & Val(S_V_MIK) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & ", "
                KOMUT = KOMUT & " '" & PK & "', "
                KOMUT = KOMUT & " " & PI & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            ' NAK amounts in this format are used as written, not divided by 100.
            If D_Y(4) = "NAK" Then
                N_SIR = N_SIR + 1

                D_Tutar = Val(Trim(D_Y(6)))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrindet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'NAK', "
                KOMUT = KOMUT & " '" & 0 & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_Tutar & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "KRD" Then
                Dim TAK As Integer = 0
                N_SIR = N_SIR + 1
                ' K_KOD is the numeric card code from field 5, stored as text.
                K_KOD = Val(Trim(D_Y(5)))

                D_Y(6) = Trim(D_Y(6))
                ' A trimmed field 6 longer than 10 characters starts with a two-digit installment
                ' count: "0600000012500" gives 6 installments and amount 12500. Shorter fields are
                ' the amount alone with 0 installments.
                If Len(D_Y(6)) > 10 Then
                    TAK = Val(Mid(D_Y(6), 1, 2))
                    D_Y(6) = Mid(D_Y(6), 3, Len(D_Y(6)))
                    D_Tutar = Val(Trim(D_Y(6)))
                Else
                    D_Tutar = Val(Trim(D_Y(6)))
                    TAK = 0
                End If

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrindet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar, a_taksay)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'KRD', "
                KOMUT = KOMUT & " '" & K_KOD & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_Tutar & " ,"
                KOMUT = KOMUT & " " & TAK
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Imports the whole Inter log for L_TARIH without reading or updating sys_okuma; nothing is
    ''' deleted first, so rows are inserted again on every call. FileLen serves as the existence
    ''' check only.
    ''' </summary>
    Public Sub Inter_Hareket_Al_Butun(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        TG = Trim(Mid(L_TARIH, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        Dosya_Fare = FreeFile()
        S_Veri = ""
        FileOpen(Dosya_Fare, D_Yol, OpenMode.Input, OpenAccess.Read, , -1)
        Do While Not EOF(Dosya_Fare)
            S_Veri = S_Veri & LineInput(Dosya_Fare) & vbCrLf

        Loop
        FileClose(Dosya_Fare)

        Inter_Hareket_Kayit(Cihaz, S_Veri)
        Listeye_Yaz("Hareketler Aktarıldı : " & D_Yol, Lst)

    End Sub
    ''' <summary>
    ''' Parses Inter log text, with lines ending in vbCrLf and the tag in field 4, into sys_hrmas,
    ''' sys_hrsdet and sys_hrndet. It follows the tag rules of Inter_Iptal_Kayit with these
    ''' differences: TOP carries the totals and discount spreading, FIP deletes the current
    ''' receipt's rows, ART lowers the discount, FIS, FAT and GPS keep only six characters of field
    ''' 6, and a five-character TAR time gets seconds added.
    ''' </summary>
    Public Sub Inter_Hareket_Kayit(Cihaz As Long, ByRef V As String)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim HR_L As New DataTable


        Dim S_V As String = ""
        Dim A_V As String = ""
        Dim A_Say As Integer = 0
        Dim Ssayi As Integer = 0
        Dim YY As Integer = 0
        Dim VV As Integer = 0
        Dim D_Y(50) As String
        Dim C_K_K As String = ""
        Dim F_N As String = ""
        Dim F_F As String = ""
        Dim F_A As String = ""
        Dim F_S As String = ""
        Dim F_T As String = ""
        Dim T_TUTAR As Double = 0
        Dim D_Tutar As Double = 0

        Dim S_B_KOD As String = ""
        Dim S_V_KOD As String = ""
        Dim S_V_MIK As String = ""
        Dim K_KOD As String = ""

        Dim PK As String = ""
        Dim PI As Long = 0
        Dim IND As Double = 0

        Dim S_MIK As Double = 0
        Dim S_FIY As Double = 0
        Dim S_TUT As Double = 0
        Dim S_INDE As Double = 0
        Dim N_T_T As Double = 0

        Dim S_SIR As Integer = 0
        Dim N_SIR As Integer = 0

        Dim AA_K As String = ""
        Dim AA_M As String = ""

        Dim AA_K_A As String = ""
        Dim TAR_Say As Integer = 0

        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)

        AA_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo")
        AA_M = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik")

        S_V = V

        ' The loop reads up to each vbCrLf as in EsPos4000_Hareket_Kayit; a V with no vbCrLf
        ' writes nothing.
        VV = InStr(S_V, vbCrLf)
        A_Say = 0
        If VV = 0 Then Exit Sub
        While VV <> 0
            A_V = Mid(S_V, 1, VV - 1)
            Str_Parcala(D_Y, A_V, ",")


            If D_Y(4) = "SON" Then
                AA_K_A = Sql_Metin(Trim(D_Y(5)) & Trim(D_Y(6)))
                If AA_K_A <> "" Then
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_carikod = '" & AA_K_A & "' "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If

                F_N = "" : F_F = "" : F_A = "" : C_K_K = "" : F_T = "" : F_S = ""
                S_V_KOD = "" : S_V_MIK = "" : S_B_KOD = "" : K_KOD = ""
                AA_K_A = "" : PK = "" : PI = 0

                S_SIR = 0 : N_SIR = 0

                S_MIK = 0 : S_FIY = 0 : S_TUT = 0 : D_Tutar = 0 : IND = 0
                TAR_Say = 0
            End If

            If D_Y(4) = "IND" Then IND = IND + Val(Trim(D_Y(6)))
            ' ART subtracts from the discount total, so IND is the net of IND and ART lines; a net
            ' negative IND gives a negative percentage at TOP.
            If D_Y(4) = "ART" Then IND = IND - CDbl(Trim(D_Y(6)))
            If D_Y(4) = "STC" Then
                PK = Trim(Str(Val(Trim(D_Y(5)))))
                PI = Val(eyaz.eyazdll4.VT_BILGI(eyaz.eyazdll4.KUL.tfrm & "personel", "a_kod", "a_id", PK))
            End If

            If D_Y(4) = "FIS" Then
                F_N = "FIS"
                F_A = Sql_Metin(D_Y(5))
                ' Only the first six characters of field 6 are kept; they are also read at TAR to
                ' supply the seconds of a short time.
                C_K_K = Sql_Metin(Mid(D_Y(6), 1, 6))
            End If

            If D_Y(4) = "FAT" Then
                F_N = "FAT"
                F_A = Sql_Metin(D_Y(5))
                C_K_K = Sql_Metin(Mid(D_Y(6), 1, 6))
            End If

            If D_Y(4) = "GPS" Then
                F_N = "GPS"
                F_A = Sql_Metin(D_Y(5))
                C_K_K = Sql_Metin(Mid(D_Y(6), 1, 6))
            End If

            If D_Y(4) = "TAR" Then
                If TAR_Say = 1 Then
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                End If
                TAR_Say = 1
                F_T = Sql_Metin(D_Y(5).Replace("/", "."))
                F_S = Sql_Metin(Trim(D_Y(6)))
                ' A five-character time such as "13:45" gets seconds from characters 5–6 of C_K_K,
                ' taken as a number and lowered by 59 when above 59: C_K_K "123472" gives 72, then
                ' 13, and the time "13:45:13"; C_K_K "000005" gives "13:45:05". With no FIS, FAT
                ' or GPS line before TAR, C_K_K is empty and the time gets ":00".
                If Len(F_S) = 5 Then
                    Dim Sayiso As Long = 0
                    Dim Sonucstr As String = ""
                    Sayiso = Val(Trim(Mid(C_K_K, 5, 2)))
                    If Sayiso > 59 Then Sayiso = Sayiso - 59
                    Sonucstr = Trim(Str(Sayiso))
                    If Sayiso > 9 Then
                        F_S = F_S & ":" & Sonucstr
                    Else
                        F_S = F_S & ":0" & Sonucstr
                    End If
                End If
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & C_K_K & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            ' FIP removes every row stored so far under the current key in all three tables. Lines
            ' that follow it in the same receipt still use the key: BKD, NAK and KRD lines insert
            ' new rows and TOP updates whatever rows exist.
            If D_Y(4) = "FIP" Then
                KOMUT = "DELETE "
                KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                KOMUT = "DELETE "
                KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                KOMUT = "DELETE "
                KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "TOP" Then
                ' TOP here is taken as written, not in hundredths, and is followed by the same
                ' discount spreading as FIP in Inter_Iptal_Kayit: total 90 with IND 10 gives 10
                ' percent, and an item of 50 ends with a_intut 5 and a_nettut 45.
                T_TUTAR = Val(Trim(D_Y(6)))
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_tutar   = " & T_TUTAR & ", "
                KOMUT = KOMUT & " a_indirim = " & IND & ""
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                N_T_T = T_TUTAR + IND

                ' No discount, or a total and discount that cancel out, sets every item row's
                ' discount to zero and avoids dividing by zero.
                If IND = 0 Or N_T_T = 0 Then
                    S_INDE = 0
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_inyuz   = " & 0 & ", "
                    KOMUT = KOMUT & " a_intut   = " & 0 & " "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Else
                    S_INDE = (IND * 100) / N_T_T
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_inyuz   = " & S_INDE & " "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_intut   = (a_tutar / 100) * " & S_INDE & ""
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                End If
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_nettut = a_tutar - a_intut "
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            'SATIR

            If D_Y(4) = "SAT" Then
                F_F = "SAT"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK

            End If
            If D_Y(4) = "GAL" Then
                F_F = "GAL"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK

            End If
            If D_Y(4) = "IPT" Then
                F_F = "IPT"
                S_MIK = Val(Mid(D_Y(5), 1, 6))
                S_V_MIK = Val(Mid(D_Y(5), 7, 6))
                S_B_KOD = Val(Mid(D_Y(6), 1, 2))
                S_TUT = Val(Trim(Mid(D_Y(6), 3, 10)))
                S_FIY = S_TUT / S_MIK
            End If

            ' BKD inserts the item staged by the latest SAT, GAL or IPT line, with the cashier
            ' values from STC; the sequence number S_SIR counts BKD lines, not SAT lines.
            If D_Y(4) = "BKD" Then
                S_SIR = S_SIR + 1

                S_V_KOD = D_Y(5) & D_Y(6)

                If AA_K <> "" Then
                    If Mid(S_V_KOD, 1, Len(AA_K)) = AA_K Then S_V_KOD = Mid(S_V_KOD, Len(AA_K) + 1, Len(S_V_KOD))
                Else
                    If AA_M <> "" Then If Mid(S_V_KOD, 1, Len(AA_M)) = AA_M Then S_V_KOD = Mid(S_V_KOD, Len(AA_M) + 1, Len(S_V_KOD))
                End If


                KOMUT = "SELECT " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi, " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid, " & eyaz.eyazdll4.KUL.tfrm & "stok.a_barkod"
                KOMUT = KOMUT & " FROM "
                KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stoklot INNER JOIN"
                KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stok ON " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid = " & eyaz.eyazdll4.KUL.tfrm & "stok.a_id"
                KOMUT = KOMUT & " WHERE (" & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi = N'" & Sql_Metin(S_V_KOD) & "')"
                HR_L = SQL_TABLO(eyaz.eyazdll4.B_SQL, KOMUT, "T", False)
                If HR_L.Rows.Count <> 0 Then
                    S_V_KOD = eyaz.eyazdll4.NULA(HR_L, 0, "a_barkod")
                End If
                S_V_KOD = Sql_Metin(S_V_KOD)

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_perkod, a_perid)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_V_KOD & "', "
                KOMUT = KOMUT & " " & Val(S_V_MIK) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & ", "
                KOMUT = KOMUT & " '" & PK & "', "
                KOMUT = KOMUT & " " & PI & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "NAK" Then
                ' N_SIR gives NAK and KRD rows one running sequence per receipt, restarting at
                ' SON.
                N_SIR = N_SIR + 1

                D_Tutar = Val(Trim(D_Y(6)))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'NAK', "
                KOMUT = KOMUT & " '" & 0 & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_Tutar & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "KRD" Then
                Dim TAK As Integer = 0
                N_SIR = N_SIR + 1
                K_KOD = Val(Trim(D_Y(5)))

                ' Same installment rule as in Inter_Iptal_Kayit: more than 10 characters means a
                ' leading two-digit installment count.
                D_Y(6) = Trim(D_Y(6))
                If Len(D_Y(6)) > 10 Then
                    TAK = Val(Mid(D_Y(6), 1, 2))
                    D_Y(6) = Mid(D_Y(6), 3, Len(D_Y(6)))
                    D_Tutar = Val(Trim(D_Y(6)))
                Else
                    D_Tutar = Val(Trim(D_Y(6)))
                    TAK = 0
                End If

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar, a_taksay)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & N_SIR & ", "
                KOMUT = KOMUT & " 'KRD', "
                KOMUT = KOMUT & " '" & K_KOD & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & D_Tutar & " ,"
                KOMUT = KOMUT & " " & TAK
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            S_V = Mid(S_V, VV + 2, Len(S_V))
            VV = InStr(S_V, vbCrLf)
        End While

    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a '...' SQL literal: a'b becomes a''b.
    ''' Nothing yields an empty string.
    ''' </summary>
    Private Function Sql_Metin(ByVal V As String) As String
        If V Is Nothing Then Return ""
        Return V.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Adds V to Lst prefixed by a four-digit number from the counter Say, which falls by one each
    ''' call: the first message is "9998 - ...", then "9997 - ...". When Say has reached 1 the list
    ''' is cleared and numbering starts again at 9998, so the list holds at most 9998 messages.
    ''' Short numbers are zero-padded: 5 becomes "0005".
    ''' </summary>
    Public Sub Listeye_Yaz(V As String, ByRef Lst As ListBox)
        Dim LSTV As String = ""
        If Say <= 1 Then
            Lst.Items.Clear()
            Say = 9999
        End If
        Say = Say - 1

        LSTV = Trim(Str(Say))
        If Len(LSTV) < 4 Then
            LSTV = StrDup(4 - Len(LSTV), "0") & LSTV
        End If
        Lst.Items.Add(LSTV & " - " & V)
    End Sub

    ''' <summary>
    ''' Returns a trimmed field cut from a fixed-width line by a "start,length" location: "10,14"
    ''' yields characters 10 to 23. A line too short gives a shorter or empty result; a start below
    ''' 1 makes Mid throw, which is caught and gives an empty string. Lokasyon must contain a comma,
    ''' since the split and Val run outside the Try.
    ''' </summary>
    Public Function IBM_Deger_Oku(ByVal Veri_Satiri As String, ByVal Lokasyon As String) As String
        Dim d_b As Integer = 0
        Dim d_s As Integer = 0
        Dim Val_arr() As String
        Dim d_v As String = ""
        Val_arr = Lokasyon.Split(",")
        d_b = Val(Trim(Val_arr(0)))
        d_s = Val(Trim(Val_arr(1)))

        Try
            d_v = Trim(Mid(Veri_Satiri, d_b, d_s))
        Catch ex As Exception
            d_v = ""
        End Try

        Return (d_v)
    End Function
    ''' <summary>
    ''' Imports a whole IBM Genius .GTF file for L_TARIH. Lines are fixed-width, and their first two
    ''' characters select the record type: "01" inserts a receipt header, "02" an item row and "03"
    ''' a payment row, each keyed by the date and time of the latest "01" line; "04" to "06" and
    ''' other types are passed over. Nothing here reads sys_okuma or writes to Lst: a read failure
    ''' goes to MKUTU and completion to MsgBox.
    ''' </summary>
    Public Sub IBM_Genius_Hareket_Al_Butun(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim D_Yol As String = ""

        Dim A_Veri() As String

        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim HR_L As New DataTable

        Dim tarih As String = ""
        Dim saat As String = ""
        Dim fistur As String = ""
        Dim fis As String = ""
        Dim carikod As String = ""
        Dim barkod As String = ""
        Dim kasiyer As String = ""
        Dim tutar As Double = 0
        Dim indirim As Double = 0
        Dim sira As Integer = 0
        Dim sbar As String = ""
        Dim tur As String = ""
        Dim sid As String = ""
        Dim miktar As Double = 0
        Dim fiyat As Double = 0
        Dim Ind_Tutar As Double = 0
        Dim tutar2 As Double = 0
        Dim odeme_sira As Integer = 0
        Dim odem_tutar As Double = 0
        Dim kart_kodu As String = ""
        Dim taksit_say As Integer = 0
        Dim krd_say As Integer = 0
        Dim satsiz As Integer = 0

        Dim stok_H_K As String = ""
        Dim stok_M_K As String = ""

        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""


        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        TG = Trim(Mid(L_TARIH, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)

        stok_H_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo")
        stok_M_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik")


        ' The file name is the three two-character pieces and ".GTF": pieces "12", "34", "56" give
        ' Dyol & "123456.GTF", with no C_Kod in it.
        D_Yol = Dyol & TT & TA & TG & ".GTF"
        Try
            ' ISO-8859-9 is the Turkish single-byte encoding, so Turkish letters in names and
            ' codes decode as written.
            A_Veri = System.IO.File.ReadAllLines(D_Yol, System.Text.Encoding.GetEncoding("ISO-8859-9"))
        Catch ex As Exception
            MKUTU(D_Yol & " Dosya okunamadı", "T", "Uyarı")
            Exit Sub
        End Try

        ' Layout tables: each entry is a "start,length" pair in characters for IBM_Deger_Oku,
        ' indexed from 1 with index 0 left empty.
        Dim FisSatir(0 To 24) As String
        FisSatir(1) = "4,6"
        FisSatir(2) = "10,14"
        FisSatir(3) = "24,12"
        FisSatir(4) = "36,12"   'Saat
        FisSatir(5) = "48,6"
        FisSatir(6) = "54,8"
        FisSatir(7) = "62,1"
        FisSatir(8) = "63,1"    'Iptal Ise 1 Degil Ise 0
        FisSatir(9) = "64,10"   'Fis no
        FisSatir(10) = "74,6"
        FisSatir(11) = "80,6"
        FisSatir(12) = "86,6"
        FisSatir(13) = "92,15"  'Tutar
        FisSatir(14) = "107,15"
        FisSatir(15) = "122,15"
        FisSatir(16) = "137,15"
        FisSatir(17) = "152,15"
        FisSatir(18) = "167,15"
        FisSatir(19) = "182,15"
        FisSatir(20) = "197,15"
        FisSatir(21) = "212,24" 'Musteri cari kodu
        FisSatir(22) = "236,1"
        FisSatir(23) = "237,24"

        Dim SatisSatir(0 To 28) As String
        SatisSatir(1) = "4,6"      'Satır No'sun
        SatisSatir(2) = "10,24"    'Barkodu ile karsilastirilacak...
        SatisSatir(3) = "34,1"
        SatisSatir(4) = "35,6"
        SatisSatir(5) = "41,2"
        SatisSatir(6) = "43,3"
        SatisSatir(7) = "46,15"    'Miktar
        SatisSatir(8) = "61,1"
        SatisSatir(9) = "62,15"
        SatisSatir(10) = "77,15"
        SatisSatir(11) = "92,15"
        SatisSatir(12) = "107,15"
        SatisSatir(13) = "122,15"
        SatisSatir(14) = "137,15"
        SatisSatir(15) = "152,15"
        SatisSatir(16) = "167,15"
        SatisSatir(17) = "182,1"
        SatisSatir(18) = "183,24"
        SatisSatir(19) = "207,15"
        SatisSatir(20) = "222,2"
        SatisSatir(21) = "224,1"
        SatisSatir(22) = "225,1"
        SatisSatir(23) = "226,1"
        SatisSatir(24) = "227,15"
        SatisSatir(25) = "242,24"
        SatisSatir(26) = "266,12"
        SatisSatir(27) = "278,12"

        Dim ODemeSatir(0 To 11) As String
        ODemeSatir(1) = "4,6"      'Satır No'sun
        ODemeSatir(2) = "10,2"     'Kart kodu
        ODemeSatir(3) = "12,1"
        ODemeSatir(4) = "13,1"
        ODemeSatir(5) = "14,15"    'Tutar
        ODemeSatir(6) = "29,15"
        ODemeSatir(7) = "44,24"
        ODemeSatir(8) = "68,1"
        ODemeSatir(9) = "69,6"
        ODemeSatir(10) = "75,40"

        Dim CariSatir(0 To 5) As String
        CariSatir(1) = "4,15"
        CariSatir(2) = "19,14"
        CariSatir(3) = "33,3"
        CariSatir(4) = "36,6"

        Dim KrediSatir(0 To 9) As String
        KrediSatir(1) = "4,1"
        KrediSatir(2) = "5,6"
        KrediSatir(3) = "11,15"
        KrediSatir(4) = "26,24"
        KrediSatir(5) = "50,24"
        KrediSatir(6) = "74,4"
        KrediSatir(7) = "78,1"
        KrediSatir(8) = "79,30"

        Dim Odenekler(21) As String
        Odenekler(1) = "4,15"
        Odenekler(2) = "19,15"
        Odenekler(3) = "34,15"
        Odenekler(4) = "49,15"
        Odenekler(5) = "64,15"
        Odenekler(6) = "79,15"
        Odenekler(7) = "94,15"
        Odenekler(8) = "109,15"
        Odenekler(9) = "124,15"
        Odenekler(10) = "139,15"
        Odenekler(11) = "154,15"
        Odenekler(12) = "169,15"
        Odenekler(13) = "184,15"
        Odenekler(14) = "199,15"
        Odenekler(15) = "214,15"
        Odenekler(16) = "229,15"
        Odenekler(17) = "244,15"
        Odenekler(18) = "259,15"
        Odenekler(19) = "274,15"
        Odenekler(20) = "289,15"

        ' The loop starts at index 1, so the first line of the file is never processed.
        For i = 1 To A_Veri.Length - 1

            Select Case Mid(A_Veri(i), 1, 2)
                Case "01"    ' fis
                    barkod = IBM_Deger_Oku(A_Veri(i), FisSatir(1))
                    tarih = IBM_Deger_Oku(A_Veri(i), FisSatir(2))
                    ' The date keeps its characters but uses dots instead of slashes before TR2UK,
                    ' as in the comma-separated parsers.
                    tarih = Sql_Metin(tarih.Replace("/", "."))
                    saat = IBM_Deger_Oku(A_Veri(i), FisSatir(4))
                    ' The time field holds six digits without separators: "134502" becomes
                    ' "13:45:02".
                    saat = Sql_Metin(Mid(saat, 1, 2) & ":" & Mid(saat, 3, 2) & ":" & Mid(saat, 5, 2))
                    kasiyer = Sql_Metin(IBM_Deger_Oku(A_Veri(i), FisSatir(6)))
                    fis = Sql_Metin(IBM_Deger_Oku(A_Veri(i), FisSatir(9)))
                    carikod = Sql_Metin(IBM_Deger_Oku(A_Veri(i), FisSatir(21)))
                    ' Decimal commas are turned into dots before Val, which reads only a dot:
                    ' "12,50" gives 12.5, where Val alone would stop at the comma and give 12.
                    tutar = Val(IBM_Deger_Oku(A_Veri(i), FisSatir(13)).Replace(",", "."))
                    indirim = Val(IBM_Deger_Oku(A_Veri(i), FisSatir(15)).Replace(",", "."))
                    fistur = IBM_Deger_Oku(A_Veri(i), FisSatir(7))
                    ' Receipt type codes 0 to 4 map to FIS, FAT, IADE, DIP and IRS; any other code
                    ' is stored as read. A cancel flag other than "0" then overrides the type with
                    ' IPT.
                    Select Case fistur
                        Case "0"
                            fistur = "FIS"
                        Case "1"
                            fistur = "FAT"
                        Case "2"
                            fistur = "IADE"
                        Case "3"
                            fistur = "DIP"
                        Case "4"
                            fistur = "IRS"
                    End Select
                    If IBM_Deger_Oku(A_Veri(i), FisSatir(8)) <> "0" Then
                        fistur = "IPT"
                    End If

                    ' The header gets its total and discount directly from the "01" line, unlike
                    ' the comma formats where TOP fills them in later. Str writes the numbers with
                    ' a dot as decimal separator.
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_indirim, a_entegre)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(tarih) & "', "
                    KOMUT = KOMUT & " '" & saat & "', "
                    KOMUT = KOMUT & " '" & Sql_Metin(fistur) & "', "
                    KOMUT = KOMUT & " '" & fis & "', "
                    KOMUT = KOMUT & " '" & carikod & "', "
                    KOMUT = KOMUT & " '" & kasiyer & "', "
                    KOMUT = KOMUT & " " & Str(tutar).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(indirim).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " 'H' "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Case "02"
                    ' The item row uses tarih, saat and kasiyer from the latest "01" line, so an
                    ' "02" line before any header gets empty key values.
                    sira = Val(IBM_Deger_Oku(A_Veri(i), SatisSatir(1)))
                    sbar = IBM_Deger_Oku(A_Veri(i), SatisSatir(2))
                    tur = Sql_Metin(IBM_Deger_Oku(A_Veri(i), SatisSatir(3)))

                    miktar = Val(IBM_Deger_Oku(A_Veri(i), SatisSatir(7)).Replace(",", "."))
                    fiyat = Val(IBM_Deger_Oku(A_Veri(i), SatisSatir(9)).Replace(",", "."))
                    tutar = Val(IBM_Deger_Oku(A_Veri(i), SatisSatir(10)).Replace(",", "."))
                    ' The field at characters 107–121 is taken as the line's discount amount.
                    ' With tutar 90 and 10 there, a_inyuz is 10 * 100 / (90 + 10) = 10,
                    ' a_intut is 10 and a_nettut is 80. A line of 0 with no discount gets 0.
                    Ind_Tutar = Val(IBM_Deger_Oku(A_Veri(i), SatisSatir(12)).Replace(",", "."))
                    tutar2 = tutar - Ind_Tutar
                    ' Same prefix rule as the comma parsers: the a_oe_klo prefix when set,
                    ' otherwise the a_oe_mik prefix.
                    If stok_H_K <> "" Then
                        If Mid(sbar, 1, Len(stok_H_K)) = stok_H_K Then sbar = Mid(sbar, Len(stok_H_K) + 1, Len(sbar))
                    Else
                        If stok_M_K <> "" Then If Mid(sbar, 1, Len(stok_M_K)) = stok_M_K Then sbar = Mid(sbar, Len(stok_M_K) + 1, Len(sbar))
                    End If

                    KOMUT = "SELECT " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi, " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid, " & eyaz.eyazdll4.KUL.tfrm & "stok.a_barkod"
                    KOMUT = KOMUT & " FROM "
                    KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stoklot INNER JOIN"
                    KOMUT = KOMUT & " " & eyaz.eyazdll4.KUL.tfrm & "stok ON " & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_sid = " & eyaz.eyazdll4.KUL.tfrm & "stok.a_id"
                    KOMUT = KOMUT & " WHERE (" & eyaz.eyazdll4.KUL.tfrm & "stoklot.a_lotadi = N'" & Sql_Metin(sbar) & "')"
                    HR_L = SQL_TABLO(eyaz.eyazdll4.B_SQL, KOMUT, "T", False)
                    If HR_L.Rows.Count <> 0 Then
                        sbar = eyaz.eyazdll4.NULA(HR_L, 0, "a_barkod")
                    End If
                    sbar = Sql_Metin(sbar)

                    ' Item type "0" is SAT and "1" IPT; other codes are stored as read.
                    Select Case tur
                        Case "0"
                            tur = "SAT"
                        Case "1"
                            tur = "IPT"
                    End Select

                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_inyuz, a_intut, a_nettut, a_perkod, a_perid)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(tarih) & "', "
                    KOMUT = KOMUT & " '" & saat & "', "
                    KOMUT = KOMUT & " " & sira & ", "
                    KOMUT = KOMUT & " '" & tur & "', "
                    KOMUT = KOMUT & " '" & "" & "', "
                    KOMUT = KOMUT & " '" & sbar & "', "
                    ' sid is not set anywhere in this method, so a_sid is Val of an empty string,
                    ' 0. The header's cashier goes into a_perkod with a_perid 0.
                    KOMUT = KOMUT & " " & Val(sid) & ", "
                    KOMUT = KOMUT & " " & Str(miktar).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(fiyat).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(tutar).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(If(tutar + Ind_Tutar = 0, 0, Ind_Tutar * 100 / (tutar + Ind_Tutar))).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(Ind_Tutar).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(tutar2).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " '" & kasiyer & "', "
                    KOMUT = KOMUT & " " & 0 & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Case "03"
                    'odeme
                    odeme_sira = Val(IBM_Deger_Oku(A_Veri(i), ODemeSatir(1)))
                    ' Payments: kart_kodu "0" marks cash (NAK) and any other code a card (KRD),
                    ' compared as trimmed text, so "00" counts as a card. a_nkod keeps the code as
                    ' text and a_nid its numeric value.
                    odem_tutar = Val(IBM_Deger_Oku(A_Veri(i), ODemeSatir(5)).Replace(",", "."))
                    kart_kodu = Sql_Metin(IBM_Deger_Oku(A_Veri(i), ODemeSatir(2)))
                    taksit_say = Val(IBM_Deger_Oku(A_Veri(i), ODemeSatir(9)))
                    krd_say = Val(IBM_Deger_Oku(A_Veri(i), ODemeSatir(3)))
                    satsiz = Val(IBM_Deger_Oku(A_Veri(i), ODemeSatir(4)))
                    If kart_kodu <> "0" Then
                        tur = "KRD"
                    Else
                        tur = "NAK"
                    End If


                    ' Two flags each flip the sign, so they cancel when both apply: with an amount
                    ' of 50, krd_say 1 and satsiz 1 give -50, krd_say 0 and satsiz 0 give -50, and
                    ' krd_say 1 with satsiz 0 gives 50.
                    If krd_say = 1 Then odem_tutar *= -1
                    If satsiz = 0 Then odem_tutar *= -1

                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar, a_taksay)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(tarih) & "', "
                    KOMUT = KOMUT & " '" & saat & "', "
                    KOMUT = KOMUT & " " & odeme_sira & ", "
                    KOMUT = KOMUT & " '" & tur & "', "
                    KOMUT = KOMUT & " '" & kart_kodu & "', "
                    KOMUT = KOMUT & " " & Str(Val(kart_kodu)) & ", "
                    KOMUT = KOMUT & " " & Str(odem_tutar).Replace(",", ".") & ", "
                    KOMUT = KOMUT & " " & Str(taksit_say) & " "
                    KOMUT = KOMUT & " ) "

                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Case "04"

                Case "05"

                Case "06"

            End Select
        Next
        ' The closing message appears whenever the file was read, even when no line matched a
        ' known record type.
        MsgBox("Bilgiler Cihazdan Alındı.")
    End Sub
    ''' <summary>
    ''' Imports the whole NCR log for L_TARIH and passes it to NCR_Hareket_Kayit; like the other
    ''' _Butun readers it leaves sys_okuma alone and inserts again on each call.
    ''' </summary>
    Public Sub NCR_Hareket_Al_Butun(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""


        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        ' Only one character, the 10th, is taken for TG, and it is not padded: "12", "34" and "6"
        ' give the file name CON63412.LOG, with the pieces in TG, TA, TT order.
        TG = Trim(Mid(L_TARIH, 10, 1))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If

        D_Yol = "CON" & TG & TA & TT & ".LOG"
        D_Yol = Dyol & D_Yol

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        Dosya_Fare = FreeFile()
        S_Veri = ""
        FileOpen(Dosya_Fare, D_Yol, OpenMode.Input, OpenAccess.Read, , -1)
        Do While Not EOF(Dosya_Fare)
            S_Veri = S_Veri & LineInput(Dosya_Fare) & vbCrLf
        Loop
        FileClose(Dosya_Fare)

        NCR_Hareket_Kayit(Cihaz, S_Veri)
        Listeye_Yaz("Hareketler Aktarıldı : " & D_Yol, Lst)

    End Sub

    ''' <summary>
    ''' Parses NCR log text split at vbCrLf. The record tag is in field 5 and its values in fields 6
    ''' and 7, one place later than in the EsPos4000 format; the flow is otherwise alike: FIS or
    ''' FAT, then TAR inserting the header, TOP, SAT and IPT item rows, ODM payments, and SON
    ''' closing the receipt.
    ''' </summary>
    Public Sub NCR_Hareket_Kayit(Cihaz As Long, ByRef V As String)

        Dim KOMUT As String = ""
        Dim T_S As New DataTable


        Dim S_V As String = ""
        Dim A_V As String = ""
        Dim SinifNo As String = ""
        Dim SS As Integer = 0
        Dim YY As Integer = 0
        Dim DZ As Integer = 0
        Dim VV As Integer = 0
        Dim D_Y(50) As String
        Dim F_A As String = ""
        Dim F_N As String = ""
        Dim S_T As String = ""
        Dim F_F As String = ""
        Dim F_T As String = ""
        Dim F_S As String = ""
        Dim T_TUTAR As Double = 0
        Dim S_V_KOD As String = ""
        Dim S_B_KOD As String = ""
        Dim S_V_MIK As String = ""
        Dim D_CK_T As String = ""
        Dim D_CK As String = ""

        Dim S_MIK As Double = 0
        Dim S_FIY As Double = 0
        Dim S_TUT As Double = 0
        Dim D_NAK_V As Double = 0

        Dim S_SIR As Integer = 0
        Dim N_SIR As Integer = 0

        Dim AA_K As String = ""
        Dim AA_M As String = ""


        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        AA_K = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo")
        AA_M = eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik")

        S_V = V
        SinifNo = Mid(S_V, 1, 1)
        Select Case SinifNo
            Case "H"

            Case "B"

            Case "S"

            Case "E"

            Case "2"

            Case "D"

            Case "P"

            Case "V"

            Case "C"

            Case "M"

            Case "I"

            Case "R"

            Case "F"

            Case "G"

            Case "Z"

        End Select


        ' Same line walk as EsPos4000_Hareket_Kayit: text after the last vbCrLf is not parsed.
        VV = InStr(S_V, vbCrLf)
        While VV <> 0
            A_V = Mid(S_V, 1, VV - 1)
            Str_Parcala(D_Y, A_V, ",")
            ' As in EsPos4000_Hareket_Kayit, a "BIP" mark deletes the receipt and anything
            ' else may set a_carikod. The lines carry no discount: SAT and IPT write a_nettut
            ' equal to a_tutar.
            If D_Y(5) = "SON" Then
                If Mid(Trim(D_Y(7)), 1, 3) = "BIP" Then
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    KOMUT = "DELETE "
                    KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet "
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                Else
                    D_CK = Sql_Metin(Trim(D_Y(6)))
                    If D_CK <> "" Then
                        KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                        KOMUT = KOMUT & " SET "
                        KOMUT = KOMUT & " a_carikod = '" & D_CK & "' "
                        KOMUT = KOMUT & " WHERE "
                        KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                        KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                        KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                        eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                    End If
                End If
                F_N = "" : S_T = "" : F_A = "" : F_F = "" : F_T = "" : F_S = ""
                S_V_KOD = "" : S_B_KOD = "" : S_V_MIK = "" : D_CK_T = "" : D_CK = ""
                S_SIR = 0 : N_SIR = 0
                S_MIK = 0 : S_FIY = 0 : S_TUT = 0 : D_NAK_V = 0
            End If

            If D_Y(5) = "FIS" Then
                F_N = "FIS"
                ' Field 7 carries two 10-character parts: characters 1–10 become the header's
                ' a_fisno and 11–20 its a_kasiyer.
                F_F = Sql_Metin(Trim(Mid(D_Y(7), 1, 10)))
                F_A = Sql_Metin(Trim(Mid(D_Y(7), 11, 10)))

            End If
            If D_Y(5) = "FAT" Then
                F_N = "FAT"
                F_F = Sql_Metin(Trim(Mid(D_Y(7), 1, 10)))
                F_A = Sql_Metin(Trim(Mid(D_Y(7), 11, 10)))

            End If

            If D_Y(5) = "TAR" Then
                ' Field 6 is the date with slashes turned to dots and field 7 the time; together
                ' they key every later row of the receipt.
                F_T = D_Y(6).Replace("/", ".")
                F_T = Sql_Metin(Trim(F_T))
                F_S = Sql_Metin(Trim(D_Y(7)))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)

            End If
            ' kayıt yap

            If D_Y(5) = "TOP" Then
                ' Totals are in hundredths: "2500" in field 7 sets a_tutar 25.
                T_TUTAR = Val(Trim(D_Y(7)))
                T_TUTAR = T_TUTAR / 100
                KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                KOMUT = KOMUT & " SET "
                KOMUT = KOMUT & " a_tutar = " & T_TUTAR & ""
                KOMUT = KOMUT & " WHERE "
                KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                KOMUT = KOMUT & " a_saat  = '" & F_S & "'"
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(5) = "SAT" Then
                S_T = "SAT"
                S_SIR = S_SIR + 1
                ' Field 6 is the item code and field 7 packs the figures: characters 3–9 are the
                ' quantity and 10–20 the unit price in hundredths. "01" & "0000002" &
                ' "00000001250" gives quantity 2, price 12.5 and total 25; here the total is
                ' derived from the price, the reverse of the EsPos4000 format.
                S_V_KOD = Sql_Metin(Trim(D_Y(6)))
                S_V_MIK = Mid(D_Y(7), 1, 2)
                S_MIK = Val(Trim(Mid(D_Y(7), 3, 7)))
                S_FIY = Val(Trim(Mid(D_Y(7), 10, 11)))
                S_FIY = S_FIY / 100
                S_TUT = S_FIY * S_MIK

                If AA_K <> "" Then
                    If Mid(S_V_KOD, 1, Len(AA_K)) = AA_K Then S_V_KOD = Mid(S_V_KOD, Len(AA_K) + 1, Len(S_V_KOD))
                Else
                    If AA_M <> "" Then If Mid(S_V_KOD, 1, Len(AA_M)) = AA_M Then S_V_KOD = Mid(S_V_KOD, Len(AA_M) + 1, Len(S_V_KOD))
                End If

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_nettut)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & S_T & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_V_KOD & "', "
                ' a_sid is Val of S_B_KOD, which this method only ever clears, so it is 0.
                KOMUT = KOMUT & " " & Val(S_B_KOD) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & ", " & S_TUT & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            If D_Y(5) = "IPT" Then
                S_T = "IPT"
                S_SIR = S_SIR + 1
                S_V_KOD = Sql_Metin(Trim(D_Y(6)))
                S_V_MIK = Mid(D_Y(7), 1, 2)
                S_MIK = Val(Trim(Mid(D_Y(7), 3, 7)))
                S_FIY = Val(Trim(Mid(D_Y(7), 10, 11)))
                S_FIY = S_FIY / 100
                S_TUT = S_FIY * S_MIK

                ' IPT strips differently from SAT: it compares only the first two characters with
                ' either prefix and removes exactly two characters on a match, so it agrees with
                ' SAT only for two-character prefixes.
                If AA_K <> "" Or AA_M <> "" Then If Mid(S_V_KOD, 1, 2) = AA_K Or Mid(S_V_KOD, 1, 2) = AA_M Then S_V_KOD = Mid(S_V_KOD, 3, Len(S_V_KOD))

                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar, a_nettut)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " " & S_SIR & ", "
                KOMUT = KOMUT & " '" & S_T & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & S_V_KOD & "', "
                KOMUT = KOMUT & " " & Val(S_B_KOD) & ", "
                KOMUT = KOMUT & " " & S_MIK & ", "
                KOMUT = KOMUT & " " & S_FIY & ", "
                KOMUT = KOMUT & " " & S_TUT & ", " & S_TUT & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If
            If D_Y(5) = "ODM" Then
                ' The payment kind is the first three characters of field 6 and the amount is
                ' field 7 in hundredths; NAK and KRD rows share N_SIR, restarting after SON.
                If Trim(Mid(D_Y(6), 1, 3)) = "NAK" Then
                    N_SIR = N_SIR + 1
                    D_NAK_V = Val(Trim(D_Y(7)))
                    D_NAK_V = D_NAK_V / 100
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                    KOMUT = KOMUT & " '" & F_S & "', "
                    KOMUT = KOMUT & " " & N_SIR & ", "
                    KOMUT = KOMUT & " 'NAK', "
                    KOMUT = KOMUT & " '" & 0 & "', "
                    KOMUT = KOMUT & " " & 0 & ", "
                    KOMUT = KOMUT & " " & D_NAK_V & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
                If Trim(Mid(D_Y(6), 1, 3)) = "KRD" Then
                    N_SIR = N_SIR + 1
                    ' The card code is characters 5–6 of the trimmed field 6: "KRD 03" gives "3".
                    D_CK_T = Val(Mid(Trim(D_Y(6)), 5, 2))
                    D_NAK_V = Val(Trim(D_Y(7))) / 100
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                    KOMUT = KOMUT & " '" & F_S & "', "
                    KOMUT = KOMUT & " " & N_SIR & ", "
                    KOMUT = KOMUT & " 'KRD', "
                    KOMUT = KOMUT & " '" & D_CK_T & "', "
                    KOMUT = KOMUT & " " & 0 & ", "
                    KOMUT = KOMUT & " " & D_NAK_V & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
            End If

            S_V = Mid(S_V, VV + 2, Len(S_V))
            VV = InStr(S_V, vbCrLf)
        End While


    End Sub
    ''' <summary>
    ''' Reads one Oli7000 export file, whose full path is Dyol, as a single receipt. The header is
    ''' inserted first, keyed by the current date and time from TTAR and with fixed type, number and
    ''' cashier values; each S1, C1 or V1 line then adds an item row, and at the end the header
    ''' total is set to the sum of the items.
    ''' </summary>
    Public Sub Oli7000_Hareket_Kayit(Cihaz As Long, Dyol As String, C_Kod As String, ByRef FRM As Form)
        Dim S As String
        Dim KOMUT As String
        Dim SiraSayisi As Long
        Dim Poz As Long
        Dim SekmeSay As Long
        Dim HR_M As New DataTable
        Dim HR_S As New DataTable
        Dim PLU As String
        Dim CeteTutar As String
        Dim Ara_Toplam As Double
        Dim Miktar As Double
        Dim Birim_Fiyat As Double
        Dim Satir_KDV As Double
        Dim Tutar As Double
        Dim Sekme(10) As Integer
        Dim SatirTur As String

        FARE(FRM, 1)
        Try
            ' File number 1 is fixed rather than taken from FreeFile. An open failure passes
            ' ex.Message to SORU and returns before the header row is written.
            FileOpen(1, Dyol, OpenMode.Input)
        Catch ex As Exception
            SORU("Hata : ", ex.Message, "T")
            FileClose(1)
            Exit Sub
        End Try

        Dim FisTarih, FisSaati, TalepTip, TerminalNo, KasaNo As String
        Dim ToplamTutar As Double

        ' The receipt key comes from the clock when the import runs, not from the file, so each
        ' import of the same file creates a receipt under a new key.
        FisTarih = eyaz.eyazdll4.TTAR.TARIH()
        FisSaati = eyaz.eyazdll4.TTAR.SAAT()
        TalepTip = "FIS"
        TerminalNo = "001"
        KasaNo = "01"
        SatirTur = "SAT"
        ToplamTutar = 0


        KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
        KOMUT = KOMUT & " VALUES "
        KOMUT = KOMUT & " ( "
        KOMUT = KOMUT & " " & Cihaz & ", "
        KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(FisTarih) & "', "
        KOMUT = KOMUT & " '" & FisSaati & "', "
        KOMUT = KOMUT & " '" & TalepTip & "', "
        KOMUT = KOMUT & " '" & TerminalNo & "', "
        KOMUT = KOMUT & " '" & "" & "', "
        KOMUT = KOMUT & " '" & KasaNo & "', "
        KOMUT = KOMUT & " " & 0 & ", "
        KOMUT = KOMUT & " 'H' "
        KOMUT = KOMUT & " ) "
        eyaz.eyazdll4.SQL_KOS(KOMUT, False)

        While Not EOF(1)
            S = LineInput(1)
            ' Only lines starting with S1, C1 or V1 are items; any other line is skipped. C1 and
            ' V1 lines are entered with quantity, unit amount and VAT negated.
            If Mid(S, 1, 2) = "S1" Or Mid(S, 1, 2) = "C1" Or Mid(S, 1, 2) = "V1" Then
                SekmeSay = 1
                Poz = 1
                ' Sekme holds the tab positions and is cleared for each line. After the last
                ' tab it gets the length + 1, so the last field ends at the line end. A line
                ' needs at least six tabs for the seven reads below, and at most nine to fit
                ' in Sekme.
                Do
                    Sekme(Poz) = 0
                    Poz = Poz + 1
                Loop Until Poz > 10
                For Poz = 1 To S.Length
                    If Mid(S, Poz, 1) = vbTab Then
                        Sekme(SekmeSay) = Poz
                        SekmeSay = SekmeSay + 1
                    End If
                Next
                Sekme(SekmeSay) = S.Length + 1
                ' The fields between tabs go, in order, to PLU, Ara_Toplam, Miktar, Birim_Fiyat,
                ' CeteTutar and Satir_KDV. PLU is written as a_sbar, Ara_Toplam as a_fiyat and
                ' Birim_Fiyat as a_tutar.
                PLU = Sql_Metin(Mid(S, Sekme(1) + 1, Sekme(2) - Sekme(1) - 1))
                Ara_Toplam = Val(Mid(S, Sekme(2) + 1, Sekme(3) - Sekme(2) - 1).Trim())
                Miktar = Val(Mid(S, Sekme(3) + 1, Sekme(4) - Sekme(3) - 1).Trim())
                Birim_Fiyat = Val(Mid(S, Sekme(4) + 1, Sekme(5) - Sekme(4) - 1).Trim())
                CeteTutar = Mid(S, Sekme(5) + 1, Sekme(6) - Sekme(5) - 1)
                Satir_KDV = Val(Mid(S, Sekme(6) + 1, Sekme(7) - Sekme(6) - 1).Trim())
                ' Tutar is the VAT contained in Birim_Fiyat at rate Satir_KDV: a price of 118 at
                ' 18 gives 118 - 118 / 1.18 = 18.
                Tutar = Birim_Fiyat - (Birim_Fiyat / (1 + (Satir_KDV / 100)))
                If Mid(S, 1, 2) = "C1" Or Mid(S, 1, 2) = "V1" Then
                    Miktar = Miktar * -1
                    Birim_Fiyat = Birim_Fiyat * -1
                    Tutar = Tutar * -1
                End If
                ' SiraSayisi starts at 0 from its default, so item rows are numbered from 1.
                SiraSayisi = SiraSayisi + 1
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(FisTarih) & "', "
                KOMUT = KOMUT & " '" & FisSaati & "', "
                KOMUT = KOMUT & " " & SiraSayisi & ", "
                KOMUT = KOMUT & " '" & SatirTur & "', "
                KOMUT = KOMUT & " '" & "" & "', "
                KOMUT = KOMUT & " '" & PLU & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " " & Miktar & ", "
                KOMUT = KOMUT & " " & Ara_Toplam & ", "
                KOMUT = KOMUT & " " & Birim_Fiyat & " "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                ' The header total is the sum of Birim_Fiyat after sign changes: items of 10 and 5
                ' with a C1 line of 3 give 12.
                ToplamTutar = ToplamTutar + Birim_Fiyat
            End If
        End While
        KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
        KOMUT = KOMUT & " SET "
        KOMUT = KOMUT & " a_tutar = " & ToplamTutar & ""
        KOMUT = KOMUT & " WHERE "
        KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
        KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(FisTarih) & "' AND "
        KOMUT = KOMUT & " a_saat = '" & FisSaati & "'"
        eyaz.eyazdll4.SQL_KOS(KOMUT, False)
        FileClose(1)
        FARE(FRM, 0)
    End Sub
    ''' <summary>
    ''' Splits S at each Ayrac into D after clearing indexes 0 to 50. Fields are trimmed and land at
    ''' indexes 1 to n, so "a, b,c" gives D(1) "a", D(2) "b", D(3) "c" and leaves D(0) empty; a
    ''' string without a separator is stored whole at D(0), leaving D(1) onward empty. D needs at
    ''' least 51 elements and S at most 50 fields. S is passed ByVal, so cutting it in the loop
    ''' leaves the caller's string unchanged.
    ''' </summary>
    Public Sub Str_Parcala(ByRef D() As String, S As String, Ayrac As String)
        Dim GZ As Integer = 0
        Dim GZS As Integer = 0
        Dim GZY As Integer = 0

        For GZ = 0 To 50
            D(GZ) = ""
        Next

        GZ = 0

        GZY = InStr(S, Ayrac)
        GZS = 0
        If GZY = 0 Then
            D(GZS) = Trim(S)
            Exit Sub
        End If

        While GZY <> 0
            GZS = GZS + 1
            D(GZS) = Trim(Mid(S, 1, GZY - 1))
            S = Mid(S, GZY + 1, Len(S))
            GZY = InStr(S, Ayrac)
        End While

        GZS = GZS + 1
        D(GZS) = Trim(S)
    End Sub
    ''' <summary>
    ''' Incremental WinCore import for L_TARIH with the offset scheme of Inter_Hareket_Al: only the
    ''' bytes past the stored a_byte are read and passed to WinCore_Hareket_Kayit, and the offset
    ''' and date are stored afterwards.
    ''' </summary>
    Public Sub WinCore_Hareket_Al(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        TG = Trim(Mid(L_TARIH, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        KOMUT = ""
        KOMUT = "SELECT a_cihaz, a_byte, a_zaman"
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma"
        KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        D_Sayi = NULN(T_S, 0, "a_byte")
        ' a_zaman starts with the date of the log that a_byte was counted in. A log of
        ' another date is read from its start.
        If Left(NULA(T_S, 0, "a_zaman"), 10) <> L_TARIH Then D_Sayi = 0

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        If D_Sayi = Dsize Then
            Listeye_Yaz("Dosyada Değişiklik Yok", Lst)
            Exit Sub
        Else
            If D_Sayi > Dsize Then D_Sayi = 0
            Dosya_Fare = FreeFile()
            FileOpen(Dosya_Fare, D_Yol, OpenMode.Random, OpenAccess.Read, , 1)
            For q = D_Sayi + 1 To Dsize
                Seek(Dosya_Fare, q)
                FileGet(Dosya_Fare, S_Kimden, -1)
                S_Veri = S_Veri & S_Kimden
            Next
            FileClose(Dosya_Fare)

            WinCore_Hareket_Kayit(Cihaz, S_Veri)
            KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_okuma "
            KOMUT = KOMUT & " SET "
            KOMUT = KOMUT & " a_byte  = " & Dsize & ","
            KOMUT = KOMUT & " a_zaman = '" & L_TARIH & " " & Now.ToLongTimeString & "'"
            KOMUT = KOMUT & " WHERE(a_cihaz = " & Cihaz & ")"
            eyaz.eyazdll4.SQL_KOS(KOMUT, False)

        End If


    End Sub

    ''' <summary>
    ''' Whole-file WinCore import. Lines are rejoined with vbLf, not vbCrLf, because
    ''' WinCore_Hareket_Kayit splits on vbLf; sys_okuma is left alone and rows are inserted again on
    ''' every call.
    ''' </summary>
    Public Sub WinCore_Hareket_Al_Butun(Cihaz As Long, Dyol As String, C_Kod As String, L_TARIH As String, ByRef Lst As ListBox)
        Dim KOMUT As String = ""
        Dim T_S As New DataTable
        Dim Ssayi As Integer = 0
        Dim D_Sayi As Integer = 0
        Dim Dosya_Fare As Integer = 0

        Dim D_Yol As String = ""
        Dim D_Yay As String = ""
        Dim D_TE As String = ""
        Dim D_TE_Son As String = ""

        Dim c_S As String = ""
        Dim TT As String = ""
        Dim TA As String = ""
        Dim TG As String = ""
        Dim Yol As String = ""

        Dim S_Kimden As Char
        Dim S_Veri As String = ""

        Dim q As Long = 0

        Dim DD As String = ""
        Dim DA As String = ""
        Dim DG As String = ""

        TT = Trim(Mid(L_TARIH, 1, 2))
        TA = Trim(Mid(L_TARIH, 4, 2))
        TG = Trim(Mid(L_TARIH, 9, 2))
        If Len(TT) < 2 Then
            TT = "0" & TT
        End If
        If Len(TA) < 2 Then
            TA = "0" & TA
        End If
        If Len(TG) < 2 Then
            TG = "0" & TG
        End If
        D_Yol = "HR" & TT & TA & TG & "." & C_Kod
        D_Yol = Dyol & D_Yol

        Dim Dsize As Long = 0
        Try
            Dsize = FileLen(D_Yol)
        Catch ex As Exception
            Listeye_Yaz("Hareket Dosyası Bulunamadı : " & D_Yol, Lst)
            Exit Sub
        End Try

        Dosya_Fare = FreeFile()
        S_Veri = ""
        FileOpen(Dosya_Fare, D_Yol, OpenMode.Input, OpenAccess.Read, , -1)
        Do While Not EOF(Dosya_Fare)

            S_Veri = S_Veri & LineInput(Dosya_Fare) & vbLf

        Loop
        FileClose(Dosya_Fare)


        WinCore_Hareket_Kayit(Cihaz, S_Veri)
        Listeye_Yaz("Hareketler Aktarıldı : " & D_Yol, Lst)

    End Sub

    ''' <summary>
    ''' Parses WinCore log text split at vbLf, with the tag in field 4. FIS, FAT and IADE FAT each
    ''' insert the header at once from fields 6 to 11, TOP sets the total, SAT and IPT add item
    ''' rows, KRD adds card payments, and SON adds a cash row for what the cards did not cover. An
    ''' IPTAL line makes the following SAT, IPT, TOP, NAK and KRD lines be skipped until SON or the
    ''' next header line.
    ''' </summary>
    Public Sub WinCore_Hareket_Kayit(Cihaz As Long, ByRef V As String)

        Dim KOMUT As String = ""
        Dim T_S As New DataTable


        Dim S_V As String = ""
        Dim A_V As String = ""
        Dim SS As Integer = 0
        Dim YY As Integer = 0
        Dim VV As Integer = 0
        Dim DZ As Integer = 0
        Dim D_Y(50) As String
        Dim F_N As String = ""
        Dim F_F As String = ""
        Dim F_A As String = ""
        Dim F_S As String = ""
        Dim F_T As String = ""
        Dim S_T As String = ""
        Dim T_TUTAR As Double = 0
        Dim S_V_KOD As String = ""
        Dim S_V_MIK As String = ""
        Dim S_V_TUT As String = ""
        Dim D_CK As String = ""
        Dim D_CK_T As String = ""
        Dim D_NAK_V As Double = 0

        Dim S_MIK As Double = 0
        Dim S_FIY As Double = 0
        Dim S_TUT As Double = 0
        Dim NET_TUT As Double = 0
        Dim IND As Double = 0

        Dim S_SIR As Integer = 0
        Dim N_SIR As Integer = 0

        Dim AA_K_A As String = ""
        Dim AA_M_A As String = ""

        KOMUT = ""
        KOMUT = "SELECT "
        KOMUT = KOMUT & " a_id, "
        KOMUT = KOMUT & " a_oe_klo, "
        KOMUT = KOMUT & " a_oe_mik "
        KOMUT = KOMUT & " FROM " & eyaz.eyazdll4.KUL.tfrm & "sys_cihaz "
        KOMUT = KOMUT & " WHERE a_id =  " & Cihaz & ""
        T_S = eyaz.eyazdll4.SQL_TABLO(KOMUT, "T", False)
        ' The prefixes are trimmed here, unlike in the other parsers, so trailing spaces in the
        ' device settings do not stop a match.
        AA_K_A = Trim(eyaz.eyazdll4.NULA(T_S, 0, "a_oe_klo"))
        AA_M_A = Trim(eyaz.eyazdll4.NULA(T_S, 0, "a_oe_mik"))


        S_V = V
        ' Lines are cut at vbLf, and each step drops the line plus that one character.
        VV = InStr(S_V, vbLf)
        SS = 0
        If VV = 0 Then Exit Sub
        While VV <> 0
            A_V = Mid(S_V, 1, VV - 1)
            Str_Parcala(D_Y, A_V, ",")
            If D_Y(4) = "SON" Then
                If F_N <> "IPTAL" Then
                    ' Cash is not read from NAK lines; it is the total minus the card payments
                    ' summed in NET_TUT, written only when positive. With TOP 100 and one KRD of
                    ' 60, SON adds a cash row of 40; cards covering 100 or more add none. A return
                    ' invoice tags the row INAK instead of NAK.
                    If T_TUTAR - NET_TUT > 0 Then
                        N_SIR = N_SIR + 1
                        KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                        KOMUT = KOMUT & " VALUES "
                        KOMUT = KOMUT & " ( "
                        KOMUT = KOMUT & " " & Cihaz & ", "
                        KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                        KOMUT = KOMUT & " '" & F_S & "', "
                        KOMUT = KOMUT & " " & N_SIR & ", "
                        If F_N = "IADE FAT" Then
                            KOMUT = KOMUT & " 'INAK', "
                        Else
                            KOMUT = KOMUT & " 'NAK', "
                        End If

                        KOMUT = KOMUT & " '" & 0 & "', "
                        KOMUT = KOMUT & " " & 0 & ", "
                        KOMUT = KOMUT & " " & T_TUTAR - NET_TUT & " "
                        KOMUT = KOMUT & " ) "

                        eyaz.eyazdll4.SQL_KOS(KOMUT, False)

                    End If
                End If

                ' T_TUTAR is not part of this reset; it keeps the last TOP value until the next
                ' TOP replaces it.
                NET_TUT = 0 : IND = 0
                F_N = "" : S_T = "" : F_A = "" : F_F = "" : F_T = "" : F_S = ""
                S_V_MIK = "" : S_V_KOD = "" : S_V_TUT = "" : D_CK_T = "" : D_CK = ""
                S_SIR = 0 : N_SIR = 0
                S_MIK = 0 : S_FIY = 0 : S_TUT = 0 : D_NAK_V = 0
            End If
            ' IPTAL sets only the receipt type mark; a header already inserted for the receipt
            ' stays, and a later FIS, FAT or IADE FAT line replaces the mark.
            If D_Y(4) = "IPTAL" Then
                F_N = "IPTAL"
            End If
            If D_Y(4) = "IADE FAT" Then
                F_N = "IADE FAT"
                ' Header fields by position: field 6 to a_kasiyer, 7 to a_fisno, 8 to a_carikod,
                ' 10 to the date with slashes turned to dots, and 11 to the time. The header is
                ' written immediately, so these lines come first in a receipt.
                F_A = Sql_Metin(D_Y(6))
                F_F = Sql_Metin(D_Y(7))
                F_T = Sql_Metin(D_Y(10).Replace("/", "."))
                F_S = Sql_Metin(D_Y(11))
                D_CK = Sql_Metin(D_Y(8))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & D_CK & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "FIS" Then
                F_N = "FIS"
                F_A = Sql_Metin(D_Y(6))
                F_F = Sql_Metin(D_Y(7))
                F_T = Sql_Metin(D_Y(10).Replace("/", "."))
                F_S = Sql_Metin(D_Y(11))
                D_CK = Sql_Metin(D_Y(8))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & D_CK & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If

            If D_Y(4) = "FAT" Then
                F_N = "FAT"
                F_A = Sql_Metin(D_Y(6))
                F_F = Sql_Metin(D_Y(7))
                F_T = Sql_Metin(D_Y(10).Replace("/", "."))
                F_S = Sql_Metin(D_Y(11))
                D_CK = Sql_Metin(D_Y(8))
                KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas (a_cihaz, a_tarih, a_saat, a_fistur, a_fisno, a_carikod, a_kasiyer, a_tutar, a_entegre)"
                KOMUT = KOMUT & " VALUES "
                KOMUT = KOMUT & " ( "
                KOMUT = KOMUT & " " & Cihaz & ", "
                KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                KOMUT = KOMUT & " '" & F_S & "', "
                KOMUT = KOMUT & " '" & F_N & "', "
                KOMUT = KOMUT & " '" & F_F & "', "
                KOMUT = KOMUT & " '" & D_CK & "', "
                KOMUT = KOMUT & " '" & F_A & "', "
                KOMUT = KOMUT & " " & 0 & ", "
                KOMUT = KOMUT & " 'H' "
                KOMUT = KOMUT & " ) "
                eyaz.eyazdll4.SQL_KOS(KOMUT, False)
            End If


            If D_Y(4) = "TOP" Then
                If F_N <> "IPTAL" Then
                    ' Val reads the result of V_SIL for field 5, so only its leading number
                    ' counts.
                    T_TUTAR = Val(V_SIL(D_Y(5)))
                    KOMUT = "UPDATE " & eyaz.eyazdll4.KUL.tfrm & "sys_hrmas "
                    KOMUT = KOMUT & " SET "
                    KOMUT = KOMUT & " a_tutar = " & T_TUTAR & ""
                    KOMUT = KOMUT & " WHERE "
                    KOMUT = KOMUT & " a_cihaz = " & Cihaz & " AND "
                    KOMUT = KOMUT & " a_tarih = '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "' AND "
                    KOMUT = KOMUT & " a_saat = '" & F_S & "'"
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
            End If

            If D_Y(4) = "SAT" Then
                ' Items of a return invoice get type ISAT. Field 5 is the quantity, 6 the code and
                ' 8 the line total; the price is total divided by quantity, so 3 and 45 give 15.
                ' a_sid is 0, and the discount fields are 0 with a_nettut equal to the total.
                If F_N <> "IPTAL" Then
                    If F_N = "IADE FAT" Then
                        S_T = "ISAT"
                    Else
                        S_T = "SAT"
                    End If
                    S_MIK = Val(D_Y(5))
                    S_V_MIK = Sql_Metin(D_Y(6))
                    S_V_KOD = "0"
                    S_V_TUT = D_Y(7)
                    S_TUT = Val(D_Y(8))
                    S_FIY = S_TUT / S_MIK
                    S_SIR = S_SIR + 1
                    If AA_K_A <> "" Then
                        If Mid(S_V_MIK, 1, Len(AA_K_A)) = AA_K_A Then
                            S_V_MIK = Mid(S_V_MIK, Len(AA_K_A) + 1, Len(S_V_MIK))
                        End If
                    Else
                        If AA_M_A <> "" Then
                            If Mid(S_V_MIK, 1, Len(AA_M_A)) = AA_M_A Then
                                S_V_MIK = Mid(S_V_MIK, Len(AA_M_A) + 1, Len(S_V_MIK))
                            End If
                        End If
                    End If
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar,a_inyuz, a_intut, a_nettut)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                    KOMUT = KOMUT & " '" & F_S & "', "
                    KOMUT = KOMUT & " " & S_SIR & ", "
                    KOMUT = KOMUT & " '" & S_T & "', "
                    KOMUT = KOMUT & " '" & "" & "', "
                    KOMUT = KOMUT & " '" & S_V_MIK & "', "
                    KOMUT = KOMUT & " " & Val(S_V_KOD) & ", "
                    KOMUT = KOMUT & " " & S_MIK & ", "
                    KOMUT = KOMUT & " " & S_FIY & ", "
                    KOMUT = KOMUT & " " & S_TUT & " ,"
                    KOMUT = KOMUT & " " & 0 & " ,"
                    KOMUT = KOMUT & " " & 0 & " ,"
                    KOMUT = KOMUT & " " & S_TUT & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
            End If

            If D_Y(4) = "IPT" Then
                If F_N <> "IPTAL" Then

                    ' IPT follows SAT's parsing but keeps type IPT, also on return invoices.
                    S_T = "IPT"
                    S_MIK = Val(D_Y(5))
                    S_V_MIK = Sql_Metin(D_Y(6))
                    S_V_KOD = "0"
                    S_V_TUT = D_Y(7)
                    S_TUT = Val(D_Y(8))
                    S_FIY = S_TUT / S_MIK
                    S_SIR = S_SIR + 1
                    If AA_K_A <> "" Then
                        If Mid(S_V_MIK, 1, Len(AA_K_A)) = AA_K_A Then
                            S_V_MIK = Mid(S_V_MIK, Len(AA_K_A) + 1, Len(S_V_MIK))
                        End If
                    Else
                        If AA_M_A <> "" Then
                            If Mid(S_V_MIK, 1, Len(AA_M_A)) = AA_M_A Then
                                S_V_MIK = Mid(S_V_MIK, Len(AA_M_A) + 1, Len(S_V_MIK))
                            End If
                        End If
                    End If
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrsdet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_skod, a_sbar, a_sid, a_miktar, a_fiyat, a_tutar,a_inyuz, a_intut, a_nettut)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                    KOMUT = KOMUT & " '" & F_S & "', "
                    KOMUT = KOMUT & " " & S_SIR & ", "
                    KOMUT = KOMUT & " '" & S_T & "', "
                    KOMUT = KOMUT & " '" & "" & "', "
                    KOMUT = KOMUT & " '" & S_V_MIK & "', "
                    KOMUT = KOMUT & " " & Val(S_V_KOD) & ", "
                    KOMUT = KOMUT & " " & S_MIK & ", "
                    KOMUT = KOMUT & " " & S_FIY & ", "
                    KOMUT = KOMUT & " " & S_TUT & " ,"
                    KOMUT = KOMUT & " " & 0 & " ,"
                    KOMUT = KOMUT & " " & 0 & " ,"
                    KOMUT = KOMUT & " " & S_TUT & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
            End If

            ' NAK amounts only add to IND and no row is written here; cash reaches sys_hrndet
            ' through the remainder computed at SON.
            If D_Y(4) = "NAK" Then
                If F_N <> "IPTAL" Then
                    D_NAK_V = Val(Trim(D_Y(5)))
                    IND = IND + D_NAK_V
                End If
            End If

            If Mid(D_Y(4), 1, 3) = "KRD" Then
                If F_N <> "IPTAL" Then
                    N_SIR = N_SIR + 1
                    ' The card code is characters 4–5 of the tag itself: "KRD03" gives 3. The
                    ' amount is field 6 and is added to NET_TUT for the cash remainder at SON.
                    D_CK_T = Val(Trim(Mid(D_Y(4), 4, 2)))
                    D_NAK_V = Val(Trim(D_Y(6)))
                    NET_TUT = NET_TUT + D_NAK_V
                    KOMUT = "INSERT INTO " & eyaz.eyazdll4.KUL.tfrm & "sys_hrndet (a_cihaz, a_tarih, a_saat, a_sira, a_tur, a_nkod, a_nid, a_tutar)"
                    KOMUT = KOMUT & " VALUES "
                    KOMUT = KOMUT & " ( "
                    KOMUT = KOMUT & " " & Cihaz & ", "
                    KOMUT = KOMUT & " '" & eyaz.eyazdll4.TTAR.TR2UK(F_T) & "', "
                    KOMUT = KOMUT & " '" & F_S & "', "
                    KOMUT = KOMUT & " " & N_SIR & ", "
                    If F_N = "IADE FAT" Then
                        KOMUT = KOMUT & " 'IKRD', "
                    Else
                        KOMUT = KOMUT & " 'KRD', "
                    End If
                    KOMUT = KOMUT & " '" & D_CK_T & "', "
                    KOMUT = KOMUT & " " & 0 & ", "
                    KOMUT = KOMUT & " " & D_NAK_V & " "
                    KOMUT = KOMUT & " ) "
                    eyaz.eyazdll4.SQL_KOS(KOMUT, False)
                End If
            End If

            S_V = Mid(S_V, VV + 1, Len(S_V))
            VV = InStr(S_V, vbLf)
        End While

    End Sub

End Module
