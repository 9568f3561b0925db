Imports System.IO
Imports Mono.Data.Sqlite
Imports EnviadorXML.Util

''' <summary>
''' Acesso ao histórico de envios, gravado em um banco SQLite no diretório do aplicativo
''' </summary>
Public Class DboEnvio

    ''' <summary>
    ''' Arquivo do banco de dados do histórico
    ''' </summary>
    Public Shared ArquivoBanco As String = Path.Combine(Globais.AppDir, "HistoricoEnvios.db")

    Private Const SqlCriarTabela As String = "CREATE TABLE IF NOT EXISTS envio (" &
        "id INTEGER PRIMARY KEY AUTOINCREMENT, caminhoOriginal TEXT NOT NULL, nomeArquivo TEXT NOT NULL, " &
        "caminhoNovo TEXT, resultado INTEGER NOT NULL, dataHora TEXT NOT NULL)"

    ''' <summary>
    ''' Abre a conexão com o banco, criando a tabela de envios se não existir
    ''' </summary>
    Private Function AbrirConexao() As SqliteConnection
        Dim conexao As New SqliteConnection("Data Source=" & ArquivoBanco & ";Version=3;Default Timeout=30")
        conexao.Open()

        Using cmd As New SqliteCommand(SqlCriarTabela, conexao)
            cmd.ExecuteNonQuery()
        End Using

        Return conexao
    End Function

    ''' <summary>
    ''' Grava o envio e preenche o seu id
    ''' </summary>
    Public Sub CriarRegistro(ByVal envio As Envio)
        Using conexao = AbrirConexao(), cmd As New SqliteCommand("INSERT INTO envio (caminhoOriginal, nomeArquivo, caminhoNovo, resultado, dataHora) " &
                                                                 "VALUES (@caminhoOriginal, @nomeArquivo, @caminhoNovo, @resultado, @dataHora); SELECT last_insert_rowid();", conexao)
            cmd.Parameters.AddWithValue("@caminhoOriginal", envio.caminhoOriginal)
            cmd.Parameters.AddWithValue("@nomeArquivo", envio.NomeArquivo)
            cmd.Parameters.AddWithValue("@caminhoNovo", If(envio.caminhoNovo, String.Empty))
            cmd.Parameters.AddWithValue("@resultado", envio.resultado)
            cmd.Parameters.AddWithValue("@dataHora", envio.dataHora.ToString("yyyy-MM-dd HH:mm:ss"))
            envio.id = CInt(cmd.ExecuteScalar())
        End Using
    End Sub

    ''' <summary>
    ''' Grava o caminho para onde o arquivo do envio foi movido
    ''' </summary>
    Public Sub AtualizarRegistroArquivoMovido(ByVal id As Integer, ByVal caminhoNovo As String)
        Using conexao = AbrirConexao(), cmd As New SqliteCommand("UPDATE envio SET caminhoNovo = @caminhoNovo WHERE id = @id", conexao)
            cmd.Parameters.AddWithValue("@caminhoNovo", caminhoNovo)
            cmd.Parameters.AddWithValue("@id", id)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Resultado do último envio do arquivo (zero se nunca foi enviado)
    ''' </summary>
    Public Function VerificarEnvio(ByVal caminho As String) As ProcessamentoXML
        Using conexao = AbrirConexao(), cmd As New SqliteCommand("SELECT resultado FROM envio WHERE caminhoOriginal = @caminho ORDER BY id DESC LIMIT 1", conexao)
            cmd.Parameters.AddWithValue("@caminho", caminho)
            Dim resultado As Object = cmd.ExecuteScalar()
            Return If(resultado Is Nothing, 0, CInt(resultado))
        End Using
    End Function

    ''' <summary>
    ''' Envios feitos entre as duas datas (inclusive), cujo nome de arquivo contém o texto informado
    ''' </summary>
    ''' <param name="statusEnvio">"T" todos, "S" armazenados, "N" não armazenados</param>
    Public Function Pesquisar(ByVal data1 As Date, ByVal data2 As Date, ByVal nomeArquivo As String, ByVal statusEnvio As Char) As List(Of Envio)
        Dim envios As New List(Of Envio)
        Dim sql As String = "SELECT id, caminhoOriginal, caminhoNovo, resultado, dataHora FROM envio " &
            "WHERE date(dataHora) BETWEEN @data1 AND @data2 AND instr(lower(nomeArquivo), lower(@nomeArquivo)) > 0"

        If statusEnvio = "S"c Then
            sql &= " AND resultado = @armazenado"
        ElseIf statusEnvio = "N"c Then
            sql &= " AND resultado <> @armazenado"
        End If

        Using conexao = AbrirConexao(), cmd As New SqliteCommand(sql, conexao)
            cmd.Parameters.AddWithValue("@data1", data1.ToString("yyyy-MM-dd"))
            cmd.Parameters.AddWithValue("@data2", data2.ToString("yyyy-MM-dd"))
            cmd.Parameters.AddWithValue("@nomeArquivo", If(nomeArquivo, String.Empty))
            cmd.Parameters.AddWithValue("@armazenado", CInt(ProcessamentoXML.Armazenado))

            Using leitor = cmd.ExecuteReader()
                While leitor.Read()
                    envios.Add(New Envio With {
                        .id = leitor.GetInt32(0),
                        .caminhoOriginal = leitor.GetString(1),
                        .caminhoNovo = If(leitor.IsDBNull(2), String.Empty, leitor.GetString(2)),
                        .resultado = leitor.GetInt32(3),
                        .dataHora = Date.ParseExact(leitor.GetString(4), "yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                    })
                End While
            End Using
        End Using

        Return envios
    End Function

End Class
