Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

''' <summary>
''' Holds one MySQL connection together with the adapter, builder, table and row from the last
''' query. FindRow or FillTable therefore leave state that UpdateRow and GetRowID later work on.
''' Each public call clears vMessage and puts any exception text there.
''' </summary>
Public Class cBancoDados
    Private vADOComLoc As MySqlConnection                ' Conexao com o BD
    ''' <summary>
    ''' Set to True when FindRow found no match and added a blank row. GetRowID reads it to choose
    ''' between LAST_INSERT_ID() and the row's own Id.
    ''' </summary>
    Public vIDNew As Boolean                               ' Linha nova no banco
    Public vDataSet As DataTable                          ' DataSet
    Public vRow As DataRow                                ' Linha 
    Private vAdapter As MySqlDataAdapter                  ' Adapter
    Private vBuilder As MySqlCommandBuilder               ' Builder
    Private vTrans As MySqlTransaction                  ' Transaction
    Public vMessage As String = ""                        ' Mensages de erros
    ''' <summary>
    ''' Remembers the INI section of the current connection. OpenBD with no argument reuses it, and
    ''' a different section forces a reconnect.
    ''' </summary>
    Private vBancoDados As String = ""                    ' Banco de dados aberto

    '===============================================================================
    ' Abre o BD VeltaTia
    '===============================================================================
    Public Function OpenBD(Optional varConfigINI As String = "") As Boolean
        ' The section comes from the argument, then the remembered one, then "Gestor". For
        ' example, the first OpenBD() finds both empty and uses "Gestor". A later OpenBD("Outro")
        ' while connected sees "Gestor" <> "Outro", so it closes and reconnects.
        OpenBD = False

        vMessage = ""
        If vBancoDados = "" Then
            vBancoDados = varConfigINI
        End If
        If varConfigINI = "" Then
            varConfigINI = vBancoDados
        End If
        If varConfigINI = "" Then
            varConfigINI = "Gestor"
            vBancoDados = "Gestor"
        End If
        ' An open connection for the same section is returned as is. In any other case the
        ' existing connection is closed before a new one replaces it.
        If Not vADOComLoc Is Nothing Then
            If vADOComLoc.State = ConnectionState.Open Then
                If vBancoDados = varConfigINI Then
                    Return True
                End If
                vADOComLoc.Close()
            Else

                vADOComLoc.Close()
            End If
        End If

        vBancoDados = varConfigINI
        Dim vStrConn As String

        ' ======================================================================
        ' Lê dados do arquivo INI que está no 
        ' ======================================================================
        Dim vSrvIP As String = PNet_ConfigINI(varConfigINI, "IPServidor", "localhost", "")
        Dim vBD As String = PNet_ConfigINI(varConfigINI, "BDCliente", "veltatia", "")

        ' The login read from the INI is compared, after DesCripto, against the sentinel
        ' "(default)". When it matches, the built-in user and password are used and BDSenha is not
        ' read.
        Dim vUser As String = DesCripto(PNet_ConfigINI(varConfigINI, "BDLogin", Cripto("(default)"), ""))

        Dim vSenha As String = "SENHA_PADRAO"
        If vUser <> "(default)" Then
            vSenha = DesCripto(PNet_ConfigINI(varConfigINI, "BDSenha", "-", ""))
        Else
            vUser = "usuario_padrao"
        End If
        Dim varConnectTimeOut As Integer = 15
        ' Because pooling=false, every reconnect made by OpenBD opens a fresh physical connection.
        vStrConn = String.Format("server={0};user id={1}; password={2}; " &
                                 "database=" & vBD & "; pooling=false; " &
                                 "Connect Timeout=" & varConnectTimeOut & "; ", vSrvIP, vUser, vSenha)

        ' ===========================================================================
        ' Abre o Banco de Dados
        ' ===========================================================================
        Try
            vADOComLoc = New MySqlConnection(vStrConn)
            vADOComLoc.Open()

            Return True
        Catch ex As MySqlException
            ' When Open throws, vADOComLoc still refers to the unopened connection. The next
            ' OpenBD then finds it not Open, closes it and tries again.
            vMessage = ex.Message

            Return False
        End Try

    End Function

    '===============================================================================
    ' Preencher uma linha de uma tabela
    '===============================================================================
    Public Function FindRow(varTabela As String, varWhere As String) As DataRow
        vMessage = ""

        ' Runs the query at most twice. OpenBD is called on each pass, so a connection that is no
        ' longer open gets reopened before the second try.
        For vI = 1 To 2
            OpenBD()

            ' The caller's condition is ANDed after the Id filter, so varWhere must be a SQL
            ' boolean expression such as "Codigo = 5".
            Dim vSql As String = "Select * from " + varTabela + " Where Id <> '' and " + varWhere

            vAdapter = New MySqlDataAdapter(vSql, vADOComLoc)


            vDataSet = New DataTable()
            ' The builder is created from this SELECT so that UpdateRow can produce INSERT and
            ' UPDATE statements. FindRow must therefore run before UpdateRow.
            vBuilder = New MySqlCommandBuilder(vAdapter)


            vDataSet.TableName = varTabela

            Try

                vAdapter.Fill(vDataSet)

                Exit For
            Catch ex As Exception
                vMessage = ex.Message

            End Try
        Next


        ' If both attempts failed, vDataSet is an empty table, so a failure also yields a new
        ' blank row with vIDNew True. Callers must check vMessage to tell the two cases apart.
        If vDataSet.Rows.Count > 0 Then
            FindRow = vDataSet.Rows(0)
            vIDNew = False

        Else                               ' Cria uma linha na tabela
            ' Rows.Add() with no values appends a row in the Added state, so UpdateRow will INSERT
            ' it.
            FindRow = vDataSet.Rows.Add()
            vIDNew = True
        End If

        vRow = FindRow
    End Function

    '===============================================================================
    ' Preencher uma DataTable 
    '===============================================================================
    Public Function FillTable(varSql As String) As DataTable
        vMessage = ""

        For vI = 1 To 2
            ' Returns Nothing at once, with no retry, when the connection cannot be opened.
            If Not OpenBD() Then
                Return Nothing
            End If

            ' A text with no space is treated as a table name: "Clientes" becomes "Select * from
            ' Clientes Order by Id". Any text containing a space runs unchanged, including on the
            ' second pass.
            If InStr(varSql, " ") = 0 Then
                varSql = "Select * from " + varSql + " Order by Id"
            End If

            vAdapter = New MySqlDataAdapter(varSql, vADOComLoc)

            vDataSet = New DataTable()

            Try

                vAdapter.Fill(vDataSet)

                Return vDataSet
            Catch ex As Exception
                vMessage = ex.Message

            End Try
        Next


        ' Reached only after both Fill attempts threw; vMessage holds the last error.
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes a single attempt, unlike the one-argument overload. It replaces vAdapter and vDataSet
    ''' but leaves vBuilder untouched.
    ''' </summary>
    Public Function FillTable(varTabela As String, varOrderBy As String) As DataTable
        vMessage = ""
        If Not OpenBD() Then
            Return Nothing
        End If
        Dim vSql As String = "Select * from " + varTabela + " Order by " + varOrderBy
        vAdapter = New MySqlDataAdapter(vSql, vADOComLoc)


        vDataSet = New DataTable  ' Set up a new DataTable before filling it
        Try
            vAdapter.Fill(vDataSet)
            Return vDataSet
        Catch ex As Exception
            vMessage = ex.Message
            Return Nothing
        End Try

    End Function


    '==============================================================================
    ' Transaction
    '==============================================================================
    Public Function TransactionExec(varEnable As Boolean) As Boolean
        vMessage = ""
        ' True begins a transaction on the current connection and False commits the one begun
        ' earlier. OpenBD must have run, and a True call must come before the False.
        If varEnable Then
            vTrans = vADOComLoc.BeginTransaction()

            Return True
        End If
        Try
            vTrans.Commit()

            Return True
        Catch ex As Exception
            vMessage = ex.Message

            Return False
        End Try

    End Function
    '===============================================================================
    ' Iniciar o Adapter para update e insert
    '===============================================================================
    Public Function UpdateRow() As Boolean
        Try
            ' Makes the builder generate its commands before Update writes every added or changed
            ' row of vDataSet back to the table.
            vBuilder.GetUpdateCommand()

            vAdapter.Update(vDataSet)


            Return True
        Catch ex As Exception
            vMessage = ex.Message

            Return False
        End Try

    End Function

    '===============================================================================
    ' Após incluir uma linha, chamar esta function para obter o ID da linha
    '===============================================================================
    Public Function GetRowID() As Integer
        ' Returns -1 before any FindRow. For a row FindRow created, it returns LAST_INSERT_ID(),
        ' the id MySQL generated on this connection, so call it right after UpdateRow: an insert
        ' that got id 42 returns 42. Otherwise it returns the row's Id.
        If Not IsNothing(vRow) Then
            If vIDNew Then
                Dim vSql As String = "Select LAST_INSERT_ID() as MaxID"
                Dim vAd As MySqlDataAdapter = New MySqlDataAdapter(vSql, vADOComLoc)

                Dim vDataSet As DataTable = New DataTable()

                vAd.Fill(vDataSet)
                ' An empty MaxID value is reported as 0.
                If vDataSet.Rows(0)("MaxID").ToString <> "" Then
                    Return vDataSet.Rows(0)("MaxID")
                Else
                    Return 0
                End If

            Else
                Return vRow("Id")
            End If
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Executes a statement on the current connection without calling OpenBD and returns the number
    ''' of rows affected. On an exception it returns -999 and stores the text in vMessage.
    ''' </summary>
    Public Function Comando_SQL(varComandoSql As String, Optional varAsync As Boolean = False) As Long
        vMessage = ""

        ' Executar assincrono ***
        Try
            If Not varAsync Then
                Dim vCommand As MySqlCommand = New MySqlCommand(varComandoSql, vADOComLoc)

                Return vCommand.ExecuteNonQuery

            Else             ' Async

                Return -999
            End If

        Catch ex As Exception
            vMessage = ex.Message

            Return -999
        End Try

    End Function

    Public Sub Dispose()
        ' Closes the connection only if one was ever created.
        If Not vADOComLoc Is Nothing Then vADOComLoc.Close()
        Me.Finalize()
        GC.SuppressFinalize(Me)
    End Sub

End Class
