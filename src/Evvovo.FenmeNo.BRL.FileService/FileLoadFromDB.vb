' Stores files in the BinaryFiles table, keyed by filename and docrevision, and restores them from
' it, using Compress on both sides. On upload, compressFile copies the source into
' g_PdmSystem.TempFolder and compresses it to the fixed file ~bigFile0.tmp. File_UpLoadtoDB then
' reads that same file and inserts its bytes inside a transaction. On download,
' File_DownLoadFromDB selects the row and hands the reader to BinFile_DownLoad. That method writes
' the bytes to ~bgFile0.tmp in the target directory and expands the stored original name there.
' File_DownLoadFromDB then renames the result to the caller's requested name. Because compressFile
' and File_UpLoadtoDB share the fixed temp name, compression must finish before the upload reads
' it. FileDelete removes rows by name and revision.
Option Explicit On 

Imports System.IO
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.SystemParameter.DiscImmediatelyBackup
Public Class FileLoadFromDB
    ''' <summary>
    ''' 1048576 bytes is 1 MiB, the block size StoreFile writes per command.
    ''' </summary>
    Private Const ChunkSize As Integer = 1048576

    ''' <summary>
    ''' Returns True only when CompressTo produced ~bigFile0.tmp. The uncompressed temp copy is
    ''' removed in Finally whatever the outcome.
    ''' </summary>
    Public Shared Function compressFile(ByVal strFile As String) As Boolean

        Dim tmpFile As String = ""

        Try
            ' The copy keeps the source's bare file name (after the last "\" or "/"). That is the
            ' same name later stored as orgname and asked of ExpandTo on download.
            tmpFile = g_PdmSystem.TempFolder & Mid(strFile, InStrRev(Replace(strFile, "/", "\"), "\"))
            My.Computer.FileSystem.CopyFile(strFile, tmpFile, True)


            ' File_UpLoadtoDB reads and later deletes this exact path.
            Dim newFile As String = g_PdmSystem.TempFolder & "\~bigFile0.tmp"

            If Compress.CompressTo(tmpFile, newFile) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            Kill(tmpFile)
        End Try

    End Function

    ''' <summary>
    ''' dbReader must already be positioned on a row with a "content" column of bytes. The bytes are
    ''' written to ~bgFile0.tmp in lpDir, and orgFileName is expanded into lpDir. Any exception
    ''' returns False after closing the writer and stream.
    ''' </summary>
    Public Shared Function BinFile_DownLoad(ByRef dbReader As DEL.Common.Data.BaseDataReader, ByVal orgFileName As String, ByVal lpDir As String) As Boolean

        Dim fileSize As Long = 0
        Dim blnReturn As Boolean = False

        Dim fs As FileStream = Nothing
        Dim tmpDir As String = lpDir & IIf(Right(lpDir, 1) = "\", "", "\")
        Dim bgFile As String = tmpDir & "~bgFile0.tmp"

        ' FileMode.OpenOrCreate does not truncate an existing file. Deleting the old temp first
        ' keeps trailing bytes from a longer earlier file out of the archive.
        If My.Computer.FileSystem.FileExists(bgFile) Then
            My.Computer.FileSystem.DeleteFile(bgFile)
        End If

        Dim bw As BinaryWriter = Nothing
        Try
            Dim arrByte() As Byte = Nothing
            arrByte = CType(dbReader("content"), Byte())
            fs = New FileStream(bgFile, FileMode.OpenOrCreate, FileAccess.Write)
            bw = New BinaryWriter(fs)
            bw.Write(arrByte)
            bw.Flush()
            bw.Close()
            fs.Close()

            If Compress.ExpandTo(bgFile, orgFileName, lpDir) Then
                blnReturn = True
            End If

            Kill(bgFile)
        Catch ex As Exception
            If bw IsNot Nothing Then bw.Close()
            If fs IsNot Nothing Then fs.Close()
        End Try

        Return blnReturn
    End Function

    ''' <summary>
    ''' strVer defaults to "1.0". When a row with the same name and revision exists, callByInput
    ''' True deletes it and inserts anew, while False leaves it and returns False. Any exception
    ''' returns False.
    ''' </summary>
    Public Shared Function File_UpLoadtoDB(ByVal localFile As String, ByVal oid As String, Optional ByVal strVer As String = "", Optional ByVal callByInput As Boolean = False) As Boolean
        Try
            Dim isSuccess As Boolean = False
            ' The size is measured before compression, so the filesize column holds the
            ' uncompressed length.
            Dim intFileSize As Long = My.Computer.FileSystem.GetFileInfo(localFile).Length


            If compressFile(localFile) Then
                Dim i As Integer
                ' i is the position of the last separator after "/" is turned into "\". For
                ' "C:/data/a.dwg", i is 8 and orgname becomes "a.dwg". When i is 0, the whole path
                ' is stored.
                i = InStrRev(Replace(localFile, "/", "\"), "\")
                Dim tmpVer As String
                If strVer = "" Then
                    tmpVer = "1.0"
                Else
                    tmpVer = strVer
                End If
                Dim conn As System.Data.Common.DbConnection
                Dim transaction As System.Data.Common.DbTransaction
                ' Inside a global transaction, its connection is reused and this method never
                ' commits, rolls back or closes it, leaving that to the owner. Otherwise it opens
                ' and ends its own.
                If DEL.Common.AccessDatabase.IsExistGlobalTransaction Then
                    conn = DEL.Common.AccessDatabase.g_transaction.Connection
                    transaction = DEL.Common.AccessDatabase.g_transaction
                Else
                    conn = DEL.Common.AccessDatabase.CreateConnection()
                    conn.Open()
                    transaction = conn.BeginTransaction
                End If


                Dim dsBinary As New DEL.Common.Data.BaseDataSet("BinaryFiles")
                ' The match is on the trimmed, lowercased oid and the revision, with single quotes
                ' doubled inside the literals.
                dsBinary.DbSelect("WHERE lower(filename)= '" & Replace(LCase(Trim(oid)), "'", "''") & "' AND docrevision = '" & Replace(tmpVer, "'", "''") & "'", transaction, DEL.Common.Data.BaseDataSet.SelectType.Normal)
                If dsBinary.RecordCount > 0 Then
                    If callByInput Then
                        dsBinary.DeleteCurrentDataRow()
                        dsBinary.Update()
                    Else
                        If Not DEL.Common.AccessDatabase.IsExistGlobalTransaction Then
                            transaction.Rollback()
                            conn.Close()
                        End If
                        ' The compressed temp file is removed on this refusal path too.
                        Kill(g_PdmSystem.TempFolder & "\~bigFile0.tmp")
                        Return False
                    End If
                End If
                ' This must name the same temp file compressFile wrote.
                Dim binFile As String = g_PdmSystem.TempFolder & "\~bigFile0.tmp"
                Dim fs As New FileStream(binFile, FileMode.Open, FileAccess.Read)
                Dim br As BinaryReader = New BinaryReader(fs)
                ' The whole compressed file is loaded into memory. Its Long length is narrowed to
                ' Integer for ReadBytes.
                Dim arrByte() As Byte = br.ReadBytes(fs.Length)
                Dim nCommand As String = "insert into binaryfiles(filename,orgname,content,docrevision,filesize) values (@filename,@orgname,@content,@docrevision,@filesize)"

                Dim myCmd As System.Data.Common.DbCommand = conn.CreateCommand()
                myCmd.CommandText = nCommand
                DEL.Common.AccessDatabase.AddInParameter(myCmd, "@filename", DbType.String, CObj(Trim(oid)))
                DEL.Common.AccessDatabase.AddInParameter(myCmd, "@orgname", DbType.String, CObj(Trim((IIf(i = 0, localFile, Mid(localFile, i + 1))))))
                DEL.Common.AccessDatabase.AddInParameter(myCmd, "@content", DbType.Binary, arrByte)
                DEL.Common.AccessDatabase.AddInParameter(myCmd, "@docrevision", DbType.String, CObj(tmpVer))
                ' The Long size is passed with DbType.String.
                DEL.Common.AccessDatabase.AddInParameter(myCmd, "@filesize", DbType.String, intFileSize)
                fs.Close()
                br.Close()

                Try
                    myCmd.Connection = conn
                    myCmd.Transaction = transaction
                    ' The insert is committed here only for a locally opened transaction.
                    myCmd.ExecuteNonQuery()
                    If Not DEL.Common.AccessDatabase.IsExistGlobalTransaction Then
                        transaction.Commit()
                        conn.Close()
                    End If

                    isSuccess = True
                Catch ex As Exception
                    If Not DEL.Common.AccessDatabase.IsExistGlobalTransaction Then
                        transaction.Rollback()
                        conn.Close()
                    End If
                    Return False
                Finally
                    ' The compressed temp file is deleted whether the insert succeeded or failed.
                    Kill(binFile)
                End Try

            Else
                Return False
            End If

            Return isSuccess
        Catch ex As Exception
            Return False
        End Try

    End Function

    '将 FileStream 插入到指定事务中
    Private Shared Sub StoreFile(ByVal fileName As String, ByVal pointer() As Byte, ByVal transaction As OleDb.OleDbTransaction)
        ' Must write a block at a time
        Dim blockSize As Integer = ChunkSize
        ' Prepare the command to update the image with a 0 offset
        Dim updateCommand As _
            New OleDb.OleDbCommand( _
                "UPDATE binaryfiles.content " & _
                "@Pointer @Offset 0 @Bytes")
        ' @Pointer is the pointer to the stored value
        Dim parameter As OleDb.OleDbParameter
        parameter = updateCommand.Parameters.Add( _
            "@Pointer", OleDb.OleDbType.Binary, 16)
        parameter.Value = pointer
        ' @Bytes is our chunk size binary value
        Dim segmentSizeParameter As OleDb.OleDbParameter
        segmentSizeParameter = updateCommand.Parameters.Add( _
            "@Bytes", OleDb.OleDbType.Binary, blockSize)
        ' @Offset is our current position in the image
        ' as we write block by block
        Dim offsetParameter As OleDb.OleDbParameter
        offsetParameter = updateCommand.Parameters.Add( _
            "@Offset", OleDb.OleDbType.Integer, 8)
        offsetParameter.Value = 0
        Dim imageFile As New FileStream(fileName, _
            FileMode.Open, FileAccess.Read)
        Dim reader As New BinaryReader(imageFile)
        ' The loop ends when ReadBytes returns an empty array at end of file. An empty file issues
        ' no command.
        Dim buffer() As Byte = reader.ReadBytes(blockSize)
        Dim count As Integer = 0
        ' Read the file/image block by block until the
        ' entire file/image has been written to the database
        Do While buffer.Length > 0
            segmentSizeParameter.Value = buffer
            updateCommand.Connection = transaction.Connection
            updateCommand.Transaction = transaction
            updateCommand.ExecuteNonQuery()
            ' The offset grows by the full block size each pass, so after two blocks it is
            ' 2097152.
            count += blockSize
            offsetParameter.Value = count
            ' Read again until end of file
            buffer = reader.ReadBytes(blockSize)
        Loop
        reader.Close()
        imageFile.Close()

    End Sub

    '读取文件的全部内容
    Private Shared Function GetFile(ByVal filePath As String) As Byte()
        Dim stream As FileStream
        stream = _
            New FileStream(filePath, _
            FileMode.Open, FileAccess.Read)
        Dim reader As _
            New BinaryReader(stream)

        ' The whole file is read in one call. The Long length is narrowed to Integer.
        GetFile = reader.ReadBytes(stream.Length)
        reader.Close()
        stream.Close()

    End Function

    ''' <summary>
    ''' strFileDocName is in/out. On input it is the desired file name, and empty means the stored
    ''' original name. On success it becomes the full path written, and on failure it becomes "".
    ''' version defaults to "1" and localDir to "\".
    ''' </summary>
    Public Shared Function File_DownLoadFromDB(ByVal docID As String, Optional ByRef strFileDocName As String = "", _
                                               Optional ByVal localDir As String = "\", Optional ByVal version As String = "1") As Boolean

        Dim dbReader As DEL.Common.Data.BaseDataReader
        Dim strSQL As String
        Dim tmpFile As String


        strSQL = "SELECT * FROM BinaryFiles WHERE lower(filename)='" & Replace(LCase(docID), "'", "''") & "' AND docRevision='" & Replace(version, "'", "''") & "'"
        dbReader = New DEL.Common.Data.BaseDataReader(strSQL, 0)

        ' No matching row returns False and leaves strFileDocName as given.
        If dbReader.Read = False Then
            dbReader.Close()
            Return False
        End If
        Try
            ' Path.GetFileName drops any directory part of the stored name. The values "." and
            ' ".." are rejected so the output stays a file inside tmpLocalDir.
            Dim orgName As String = Path.GetFileName(dbReader.Item("orgName").ToString)
            If orgName = "." OrElse orgName = ".." Then
                dbReader.Close()
                strFileDocName = ""
                Return False
            End If

            If strFileDocName = "" Then
                strFileDocName = orgName
            End If


            Dim tmpLocalDir As String

            tmpLocalDir = localDir & IIf(Right(localDir, 1) = "\", "", "\")

            Dim tmpOrgFileName As String
            tmpOrgFileName = tmpLocalDir & Trim(IIf(Trim(strFileDocName) = "", orgName, strFileDocName))


            ' Only when the target is the temp folder is an existing file with the requested name
            ' removed beforehand.
            If g_PdmSystem.TempFolder & "\" = tmpLocalDir Then

                If My.Computer.FileSystem.FileExists(tmpOrgFileName) Then
                    My.Computer.FileSystem.DeleteFile(tmpOrgFileName)
                End If

            End If

            If BinFile_DownLoad(dbReader, orgName, tmpLocalDir) Then

                tmpOrgFileName = tmpLocalDir + orgName
            Else
                dbReader.Close()
                strFileDocName = ""
                Return False
            End If

            ' The paths are compared case-insensitively. For orgName "a.dwg", requested "b.dwg"
            ' and directory "D:\w\", the file D:\w\a.dwg is copied to D:\w\b.dwg and then deleted.
            ' strFileDocName becomes "D:\w\b.dwg".
            If Trim(LCase(tmpLocalDir & strFileDocName)) <> Trim(LCase(tmpOrgFileName)) Then
                My.Computer.FileSystem.CopyFile(tmpOrgFileName, tmpLocalDir & strFileDocName, True)
                My.Computer.FileSystem.DeleteFile(tmpOrgFileName)
                strFileDocName = tmpLocalDir & strFileDocName
            Else
                strFileDocName = tmpOrgFileName
            End If

            dbReader.Close()
            Return My.Computer.FileSystem.FileExists(strFileDocName)
        Catch ex As Exception
            dbReader.Close()
            strFileDocName = ""
            Return False
        End Try


    End Function

    ''' <summary>
    ''' 删除指定的Filename对应的二进制文件
    ''' </summary>
    ''' <param name="filename">文件名</param>
    ''' <returns>删除是否成功</returns>
    Public Shared Function FileDelete(ByVal filename As String, ByVal version As String, Optional ByVal isLike As Boolean = False) As Boolean
        ' With isLike, the filename goes to SQL LIKE, so any wildcards in it match several rows.
        ' Unlike the lookups above, the name is not lowercased. The result is True whenever no
        ' exception occurs, even if nothing was deleted.
        Try
            Dim sSql As String
            If isLike Then
                sSql = "delete from binaryfiles where filename like '" & Replace(filename, "'", "''") & "' and docRevision='" & Replace(version, "'", "''") & "'"
            Else
                sSql = "delete from binaryfiles where filename='" & Replace(filename, "'", "''") & "' and docRevision='" & Replace(version, "'", "''") & "'"
            End If

            DEL.Common.AccessDatabase.ExecuteNonQuery(sSql)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
End Class
