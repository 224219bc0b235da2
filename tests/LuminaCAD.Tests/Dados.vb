Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' The files the tests give the program: IES files, the database and the program's folder.
''' </summary>
Module Dados

    ''' <summary>
    ''' Vertical angles 0, 30, 60, 90 with 1000, 800, 400, 100 cd; 1000 lm, width 0.6, length 1.2.
    ''' </summary>
    Public Const IesTeste As String = "IESNA:LM-63-1995" & vbLf & "TILT=NONE" & vbLf & "1 1000 1 4 1 1 2 0.6 1.2 0" & vbLf & "1 1 100" & vbLf & "0 30 60 90" & vbLf & "0" & vbLf & "1000 800 400 100" & vbLf

    Public Function PastaTemporaria() As String
        Dim pasta = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(pasta)
        Return pasta
    End Function

    ''' <summary>
    ''' Writes the IES file IES\teste.ies and LuminaCAD.sdf, made from the shipped LuminaCAD.sql, with
    ''' a point luminaire L1 and a linear one L2, both on teste.ies.
    ''' </summary>
    Public Sub PreparaPasta(pasta As String)
        Directory.CreateDirectory(Path.Combine(pasta, "IES"))
        File.WriteAllText(Path.Combine(pasta, "IES", "teste.ies"), IesTeste)
        Dim banco = Path.Combine(pasta, "LuminaCAD.sdf")
        File.Delete(banco)
        Using con As New SqliteConnection("Data Source=" & banco)
            con.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LuminaCAD.sql")), con)
                cmd.ExecuteNonQuery()
            End Using
            For Each linha In {
                New String() {"teste", "L1", "Luminária de embutir", "Escritório", "Embutir", "Aberta", "40 W", "4000", "4000 K", "80", "100", "600x600", "l1.jpg", "PONTUAL", "COR A;IP B", "c1.png"},
                New String() {"teste", "L2", "Perfil linear", "Comércio", "Pendente", "Difusa", "30 W", "3000", "3000 K", "90", "100", "1200x50", "l2.jpg", "LINEAR", "TENSÃO A;GARANTIA B", "c2.png"}}
                Using cmd As New SqliteCommand("INSERT INTO LUMINACAD VALUES (" & String.Join(",", Enumerable.Range(0, 16).Select(Function(i) "@p" & i)) & ")", con)
                    For i = 0 To 15
                        cmd.Parameters.AddWithValue("@p" & i, linha(i))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
