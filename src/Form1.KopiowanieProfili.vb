' Copies one user's access setup onto another over the shared connection Myconn. A profile copy
' overwrites the target's rows in a profile table by deleting them and then inserting a selection
' of the source's rows, all in one transaction. A permission copy first writes lock rows for both
' users into ins_blokada and removes duplicated permission rows for each user. It then deletes
' target permissions the source lacks and inserts source permissions the target lacks. The source
' user can sit on the second connection MyConn2, and then its statements are not part of the main
' transaction. Both functions return True only after their transaction was committed.
Imports solsavo.Wspolne_RALSAZA
Imports System.Data.SqlClient
Partial Public Class Form1
#Region "ZMIENNE"
#End Region
#Region "FUNKCJE KOPIOWANIA_WSPOLNE"
    ''' <summary>
    ''' Replaces all rows of the target user in the table chosen by TblDB(jaki_profil) with the
    ''' source user's object ids. For example, source objects {4, 9} and target {2} leave the target
    ''' with {4, 9}. Returns False on refusal or on any exception.
    ''' </summary>
    Private Function kopiuj_profile(jaki_profil As Byte, prac_wzr As Integer, prac_dst As Integer, prac_dst_nazwa As String) As Boolean
        Dim x_rez As Boolean = False
        Dim x_tabela As String
        Dim x_ID_User_Name As String
        Dim x_ID_Object_Name As String
        ' Starts as Nothing so the Catch can tell whether BeginTransaction got as far as creating
        ' a transaction before it rolls back.
        Dim x_ADO_Trans As SqlTransaction = Nothing

        x_tabela = TblDB(jaki_profil)

        ' User id 1 is refused for every profile kind except 7. The check runs before any database
        ' work, so nothing is changed.
        If prac_dst = 1 And jaki_profil <> 7 Then
            blad("Nie można profilować konta Szefa", Nothing, Nothing, Nothing)
            Return False
        End If

        ' Profile kind 7 uses ukp_ column names and the other kinds share pf_ names. Both names
        ' are spliced into the two statements below, so they must match the columns of the table
        ' TblDB returns.
        If jaki_profil = 7 Then
            x_ID_User_Name = "ukp_UzytkId"  'nazwa pola z identyfikatorem uzytkownika
            x_ID_Object_Name = "ukp_KonfiguracjaId"  ' nazwa identyfikatora obiektu 
        Else
            x_ID_User_Name = "pf_idUzytkownika"  'nazwa pola z identyfikatorem uzytkownika
            x_ID_Object_Name = "pf_idObiektu"  ' nazwa identyfikatora obiektu 
        End If

        Dim x_Comm As New SqlCommand
        Try
            ' The delete and the insert share this transaction, so if the insert fails after the
            ' delete, the rollback restores the target's old rows.
            x_ADO_Trans = Myconn.SqlConn.BeginTransaction
            x_Comm.Connection = Myconn.SqlConn
            x_Comm.CommandTimeout = 1300
            x_Comm.CommandType = CommandType.Text
            x_Comm.Transaction = x_ADO_Trans
            ' The delete runs first. If source and target are the same user, the insert then
            ' selects from rows already deleted in this transaction, and the user ends with none.
            x_Comm.CommandText = "DELETE FROM dbo." & x_tabela & " WHERE " & x_ID_User_Name & "=" & prac_dst.ToString
            'kasuj.
            x_Comm.ExecuteNonQuery()
            ' The target id is written as a literal column, so each source row yields one target
            ' row. A source with no rows leaves the target empty.
            x_Comm.CommandText = "INSERT INTO dbo." & x_tabela & " (" & x_ID_Object_Name & ", " & x_ID_User_Name & ") SELECT " & x_ID_Object_Name & ", " & prac_dst.ToString & " as " & x_ID_User_Name & " FROM " & x_tabela & " WHERE " & x_ID_User_Name & "=" & prac_wzr.ToString
            'wstaw
            x_Comm.ExecuteNonQuery()
            x_ADO_Trans.Commit()
            x_rez = True
        Catch ex As Exception
            ' A failure in either statement undoes both. The message names the profile kind
            ' through BtCopyStr and the target's display name, and the exception is not rethrown.
            If x_ADO_Trans IsNot Nothing Then x_ADO_Trans.Rollback()
            blad("Błąd kopiowania profili " & BtCopyStr(jaki_profil) & " dla użytkownika " & prac_dst_nazwa, Nothing, Nothing, Nothing)
        End Try
        Return x_rez
    End Function

    ''' <summary>
    ''' Makes the target's pd_UzytkUpraw permissions match the source's, reading the source through
    ''' MyConn2 when ZewnetrznaDB is True. For example, with target {3, 5} and source {5, 8}, the
    ''' row for 3 is deleted, 5 is kept, and 8 is inserted only if upr_Id 8 exists in
    ''' pd_Uprawnienie.
    ''' </summary>
    Private Function Kopiuj_Uprawnienia(IdPracWzr As Integer, IdPracDst As Integer, ZewnetrznaDB As Boolean) As Boolean
        Dim SrcExistsDST_NOT As DataTable = New DataTable
        Dim Dst_NOT_EXISTS_SRC As DataTable = New DataTable
        Dim Table_Upr As DataTable = New DataTable
        Dim uzup_id As Integer
        Dim uzup_UprawID As Integer

        ' x_Trans_2 and x_Conn_2 carry every source statement. They hold the main transaction and
        ' connection for a same-database copy, or MyConn2 with no transaction for a separate
        ' database.
        Dim x_ADO_Trans As SqlTransaction = Nothing
        Dim x_Trans_2 As SqlTransaction
        Dim x_Conn_2 As SqlConnection

        Dim JestWTabeli As Boolean
        Dim x_rez As Boolean = False
        Dim WorkstationN As String
        Dim IdPracWzr_Str As String = IdPracWzr.ToString
        Dim IdPracDst_Str As String = IdPracDst.ToString
        ' Built once because both the normal release step and the Catch use it. It matches the
        ' obtype 165 and obextra 0 that the lock insert writes.
        Dim ZwolnijBlokadeWzr As String = "DELETE FROM dbo.ins_blokada WHERE obid=" & IdPracWzr_Str & " AND obtype = 165 And obextra = 0"


        ' User id 1 never receives copied permissions, and the refusal comes before any lock or
        ' transaction.
        If IdPracDst = 1 Then
            blad("Kopiowanie uprawnień dla Szefa jest nie możliwe", Nothing, Nothing, Nothing)
            Return False
        End If

        ' The machine name goes into the lock row as @workstation. When the variable is missing,
        ' an empty string is passed instead.
        WorkstationN = Environment.GetEnvironmentVariable("COMPUTERNAME")
        If wolno_uzytkownik(IdPracDst_Str, Nothing, Nothing) = False Then
            blad("Nie można skopiować uprawnień jeden z użytkowników jest zablokowany.", Nothing, Nothing, Nothing)
            Return False
        End If

        ' The target is checked on the default connection, and the source on MyConn2 when it lives
        ' in the other database. A refusal for either user stops the copy with the same message.
        If wolno_uzytkownik(IdPracWzr_Str, Nothing, If(ZewnetrznaDB = True, MyConn2.SqlConn, Nothing)) Then
            Try
                x_ADO_Trans = Myconn.SqlConn.BeginTransaction

                ' With a separate database, source statements are given no transaction. The source
                ' lock, its duplicate repair and its release are therefore not part of
                ' x_ADO_Trans.
                If ZewnetrznaDB = True Then
                    x_Trans_2 = Nothing
                    x_Conn_2 = MyConn2.SqlConn
                Else
                    x_Trans_2 = x_ADO_Trans
                    x_Conn_2 = Myconn.SqlConn
                End If

                '-------------------------------------------------------------------------------------------

                '###############################################################################################################
                '##### Zakładam blokady na pracownikach oraz sprawdzam czy istnieją duble w bazie              ###################
                '###############################################################################################################
                x_rez = sql_Exec(Myconn.SqlConn, True, "INSERT INTO ins_blokada (obid, obextra, obtype, workstation, username) VALUES (" & IdPracDst_Str & ", 0, 165, @workstation, 'Profile GT')", "Błąd ustawienia blokady docelowego użytkownika", x_ADO_Trans, New SqlParameter() {New SqlParameter("@workstation", If(WorkstationN, String.Empty))}, 1500)
                ' The target lock's result is passed as the second argument of the source lock.
                ' The chain's outcome stays in x_rez, which gates every later block.
                x_rez = sql_Exec(x_Conn_2, x_rez, "INSERT INTO ins_blokada (obid, obextra, obtype, workstation, username) VALUES (" & IdPracWzr_Str & ", 0, 165, @workstation, 'Profile GT')", "Błąd ustawienia blokady źródłowego użytkownika", x_Trans_2, New SqlParameter() {New SqlParameter("@workstation", If(WorkstationN, String.Empty))}, 1500)

                If x_rez Then
                    ' Looks for (user, permission) pairs stored more than once for the target. The
                    ' repair delete runs only when some exist.
                    If sql_Select(Myconn.SqlConn, True, Table_Upr, "SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracDst_Str & " GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1", "Błąd sprawdzania błędów w bazie uprawnień dla użytkownika docelowego", x_ADO_Trans, 1500, Nothing) Then
                        If Table_Upr.Rows.Count > 0 Then
                            ' For the target only, deletes every row of a duplicated pair except
                            ' the one with the smallest uzup_Id. For example, rows 10 and 14 for
                            ' the same pair leave row 10. The minimum is taken per pair, so each
                            ' pair keeps exactly one row.
                            Dim SqlCom As String = "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracDst_Str & " AND uzup_ID IN (SELECT U.uzup_id FROM dbo.pd_UzytkUpraw U INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BAD ON (U.uzup_UzytkId=BAD.uzup_UzytkId AND U.uzup_UprawId=BAD.uzup_UprawId) " & System.Environment.NewLine
                            SqlCom = SqlCom & "WHERE uzup_Id NOT IN (SELECT min (uzup_Id) FROM (SELECT U2.uzup_id, U2.uzup_UzytkId, U2.UzUp_UprawId FROM dbo.pd_UzytkUpraw U2 INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BD2 " & System.Environment.NewLine
                            SqlCom = SqlCom & "ON U2.uzup_UzytkId=BD2.uzup_UzytkId AND U2.uzup_UprawId=BD2.uzup_UprawId) Z GROUP BY uzup_UzytkId, uzup_UprawId))"
                            x_rez = sql_Exec(Myconn.SqlConn, True, SqlCom, "Błąd naprawy uprawnień użytkownika docelowego", x_ADO_Trans, Nothing, 1500)
                        End If
                    End If
                End If

                If x_rez Then
                    ' Runs the same duplicate check and repair for the source, on the source's
                    ' connection and transaction. This way the comparisons below see at most one
                    ' row per permission.
                    If sql_Select(x_Conn_2, True, SrcExistsDST_NOT, "SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracWzr_Str & " GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1", "Błąd sprawdzania błędów w bazie uprawnień dla użytkownika źródłowego", x_Trans_2, 1500, Nothing) Then
                        If SrcExistsDST_NOT.Rows.Count > 0 Then
                            Dim SqlCom As String = "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracWzr_Str & " AND uzup_ID IN (SELECT U.uzup_id FROM dbo.pd_UzytkUpraw U INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BAD ON (U.uzup_UzytkId=BAD.uzup_UzytkId AND U.uzup_UprawId=BAD.uzup_UprawId) " & System.Environment.NewLine
                            SqlCom = SqlCom & "WHERE uzup_Id NOT IN (SELECT min (uzup_Id) FROM (SELECT U2.uzup_id, U2.uzup_UzytkId, U2.UzUp_UprawId FROM dbo.pd_UzytkUpraw U2 INNER JOIN (SELECT uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw GROUP BY uzup_UzytkId, uzup_UprawId Having count (*)>1) as BD2 " & System.Environment.NewLine
                            SqlCom = SqlCom & "ON U2.uzup_UzytkId=BD2.uzup_UzytkId AND U2.uzup_UprawId=BD2.uzup_UprawId) Z GROUP BY uzup_UzytkId, uzup_UprawId))"
                            x_rez = sql_Exec(x_Conn_2, True, SqlCom, "Błąd naprawy uprawnień użytkownika źródłowego", x_Trans_2, Nothing, 1500)
                        End If
                    End If
                End If
                '------------------------------------------------------------------------------------------


                '###############################################################################################################
                '##### Doczytuję uprawnienia dla żródłowej i docelowej oraz listę wszystkich dostępnych uprawnień ###############
                '##### Docześniej blokuję użytkowników do któych będę się odnosił                      ##########################
                '###############################################################################################################
                If x_rez Then
                    ' Loads the source rows, the target rows and the full list of permission ids,
                    ' reusing the tables filled by the duplicate checks.
                    x_rez = sql_Select(x_Conn_2, x_rez, SrcExistsDST_NOT, "SELECT uzup_Id, uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracWzr_Str, "Błąd odczytu uprawnien na użytkowniku źródłowym", x_Trans_2, 1500, Nothing)
                    x_rez = sql_Select(Myconn.SqlConn, x_rez, Dst_NOT_EXISTS_SRC, "SELECT uzup_Id, uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracDst_Str, "Błąd odczytu uprawnien na użytkowniku docelowym", x_ADO_Trans, 1500, Nothing)
                    x_rez = sql_Select(Myconn.SqlConn, x_rez, Table_Upr, "SELECT upr_Id FROM dbo.pd_Uprawnienie", "Błąd odczytu listy uprawnień", x_ADO_Trans, 1500, Nothing)
                End If

                '###############################################################################################################
                '##### Kasuję uprawnienia nadmiarowe pracownika docelowego np. na żródłowym nie istnieje              ###########
                '###############################################################################################################
                If x_rez Then
                    ' Looks up each target permission among the source rows by a linear scan. A
                    ' target row with no match is deleted by its uzup_Id, so the cost grows with
                    ' the product of the two row counts.
                    For Each row_dst As DataRow In Dst_NOT_EXISTS_SRC.Rows
                        JestWTabeli = False
                        uzup_UprawID = CInt(row_dst("uzup_UprawId"))
                        For Each row_wzr As DataRow In SrcExistsDST_NOT.Rows
                            If row_wzr("uzup_UprawId") = uzup_UprawID Then
                                JestWTabeli = True
                                Exit For
                            End If
                        Next
                        If JestWTabeli = False Then
                            x_rez = sql_Exec(Myconn.SqlConn, x_rez, "DELETE FROM dbo.pd_UzytkUpraw WHERE uzup_Id=" & row_dst("uzup_Id").ToString, "Błąd kasowania nadmiarowych uprawnień w użytkowniku docelowym", x_ADO_Trans, Nothing, 1500)
                        End If
                    Next
                End If

                '###############################################################################################################
                '##### Doczytuję nadmiarowe uprawnienia pracownika dstecelowego, dodaję uprawnienia które są na żródłowym ######
                '##### a nie ma ich na docelowym                                                                     ############
                '###############################################################################################################
                If x_rez Then
                    ' The target is read again after the deletions, so the comparison below sees
                    ' only the rows that remain.
                    x_rez = sql_Select(Myconn.SqlConn, x_rez, Dst_NOT_EXISTS_SRC, "Select uzup_Id, uzup_UzytkId, uzup_UprawId FROM dbo.pd_UzytkUpraw WHERE uzup_UzytkId=" & IdPracDst_Str, "Błąd odczytu uprawnien na użytkowniku docelowym", x_ADO_Trans, 1500, Nothing)
                    If x_rez Then
                        For Each row_wzr As DataRow In SrcExistsDST_NOT.Rows
                            uzup_UprawID = CInt(row_wzr("uzup_UprawId"))
                            JestWTabeli = False
                            For Each row_dst As DataRow In Dst_NOT_EXISTS_SRC.Rows
                                If row_dst("uzup_UprawId") = uzup_UprawID Then
                                    JestWTabeli = True
                                    Exit For
                                End If
                            Next
                            If JestWTabeli = False Then
                                ' A missing permission is inserted only if its id appears in
                                ' pd_Uprawnienie. Otherwise it is passed over without an error.
                                For Each row_upr As DataRow In Table_Upr.Rows
                                    If row_upr("upr_Id") = uzup_UprawID Then
                                        JestWTabeli = True
                                        Exit For
                                    End If
                                Next
                                If JestWTabeli Then
                                    ' Each inserted row gets a new uzup_Id from
                                    ' tbl_insIdent_max_id on the main transaction. A result of 0
                                    ' or less sets x_rez to False, and that makes the transaction
                                    ' roll back at the end.
                                    uzup_id = tbl_insIdent_max_id(Myconn.SqlConn, "pd_UzytkUpraw", 1, x_ADO_Trans)
                                    If uzup_id > 0 Then
                                        Dim x_SQL As String = "INSERT INTO dbo.pd_UzytkUpraw (uzup_Id, uzup_UzytkId, uzup_UprawId) VALUES (" & uzup_id.ToString & ", " & IdPracDst_Str & ", " & uzup_UprawID.ToString & ")"
                                        x_rez = sql_Exec(Myconn.SqlConn, x_rez, x_SQL, "Błąd dodania brakujących uprawnień w użytkowniku docelowym", x_ADO_Trans, Nothing, 1500)
                                    Else
                                        blad("Nie udało się zablokować wymaganej ilości identyfikatorów do tabeli uprawnień", Nothing, Nothing, Nothing)
                                        x_rez = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

                '###############################################################################################################
                '##### Usuwam blokady z użytkownika żródłoweo oraz docelowego                      #############################
                '###############################################################################################################
                ' Both locks are released whatever happened above (And evaluates both sides); an
                ' earlier failure still rolls x_ADO_Trans back.
                x_rez = sql_Exec(x_Conn_2, True, ZwolnijBlokadeWzr, "Błąd kasowania blokady użytkownika źródłowego", x_Trans_2, Nothing, 1500) And x_rez
                x_rez = sql_Exec(Myconn.SqlConn, True, "DELETE FROM dbo.ins_blokada WHERE obid=" & IdPracDst_Str & " AND obtype = 165 And obextra = 0", "Błąd kasowania blokady użytkownika docelowego", x_ADO_Trans, Nothing, 1500) And x_rez

                ' Every step and both lock releases decide between commit and rollback of
                ' x_ADO_Trans.
                If x_rez Then
                    x_ADO_Trans.Commit()
                Else
                    x_ADO_Trans.Rollback()
                End If

            Catch ex As Exception
                ' Any exception from the steps, the commit or the rollback lands here. The main
                ' transaction is rolled back and the function reports False.
                If x_ADO_Trans IsNot Nothing Then x_ADO_Trans.Rollback()
                ' The source lock of a separate database is outside x_ADO_Trans, so the rollback
                ' does not release it.
                If ZewnetrznaDB AndAlso x_Conn_2 IsNot Nothing Then sql_Exec(x_Conn_2, True, ZwolnijBlokadeWzr, "Błąd kasowania blokady użytkownika źródłowego", Nothing, Nothing, 1500)
                blad("Błąd zapisu danych uprawnień.", ex, Nothing, Nothing)
                x_rez = False
            End Try
            ' Runs after both a commit and a failure, but not when the source check refused the
            ' copy.
            czysc_polaczenie()
        Else
            blad("Nie można skopiować uprawnień jeden z użytkowników jest zablokowany.", Nothing, Nothing, Nothing)
        End If

        ' True only after x_ADO_Trans was committed; every refusal and failure path leaves it
        ' False.
        Return x_rez
    End Function

#End Region
End Class
