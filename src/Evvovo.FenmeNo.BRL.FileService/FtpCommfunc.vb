Imports System.IO
Imports Evvovo.FenmeNo.Common.Encrypt
Imports System.Data.SqlClient
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.Common

#Region "Class FTPCommfunc"

''' <summary>
''' Every member is Shared, so all callers work with the same client and the same set of connection
''' fields.
''' </summary>
Public Class FtpCommfunc

    ''' <summary>
    ''' Separates the id, the version and the original file name inside a stored name. The separator
    ''' text must not appear inside an id, because GetDetailFile splits on it and compares part 0
    ''' with the id.
    ''' </summary>
    Private Const sep As String = "$_@"


#Region "向前兼容"
    ''' <summary>
    ''' GetFTPInfo fills these fields and later steps of the same call read them. Only ftpWebsite is
    ''' reset at the start of each lookup; the others keep the last server's values until a new
    ''' match overwrites them. An empty encryptKey means upload and download skip the encrypt and
    ''' decrypt steps.
    ''' </summary>
    Private Shared userID As String = String.Empty
    Private Shared pwd As String = String.Empty
    Private Shared encryptKey As String = String.Empty

    Private Shared ftpWebsite As String = String.Empty
    ''' <summary>
    ''' Holds "des" or "aes", as chosen in GetFTPInfo, and is passed to FtpCryptography.
    ''' </summary>
    Private Shared encryptType As String = String.Empty
    ''' <summary>
    ''' Kept as text and converted with CInt in GetFTPInfo, so a non-numeric port makes that
    ''' conversion throw.
    ''' </summary>
    Private Shared port As String = String.Empty

    ''' <summary>
    ''' The one client used by every method. It is reconfigured by GetFTPInfo and closed with
    ''' CloseConnection after each operation.
    ''' </summary>
    Private Shared ftpClient As New FTPAccess

    ''' <summary>
    ''' Returns True when the file is stored remotely under version ver. With a localPath, the local
    ''' file is packed and uploaded after any stored file for the same id and version is removed.
    ''' With an empty localPath, the file stored for oldVer is downloaded, renamed to carry ver, and
    ''' uploaded again. Any exception returns False, and the Finally block closes the shared
    ''' connection.
    ''' </summary>
    Public Shared Function UpLoadTrans(ByVal ftpServerName As String, ByVal docType As String, ByVal oid As String, ByVal ver As String, ByVal localPath As String, Optional ByVal oldVer As String = "") As Boolean
        Dim remoteOid As String = String.Empty
        Dim encryptLocalPath As String = String.Empty
        Dim ext As String = String.Empty
        Dim secondDir As String = String.Empty
        Dim thirdDir As String = String.Empty
        Dim tempOid(0) As String
        Dim tempSecondDir As String = String.Empty
        Dim tempThirdDir As String = String.Empty
        Try
            ' The id becomes part of the remote file name, so characters not allowed in Windows
            ' file names are refused before anything is touched.
            If oid.Contains("/") Or oid.Contains("\") Or oid.Contains("?") Or oid.Contains(":") Or oid.Contains("""") Or oid.Contains("*") Or oid.Contains("<") Or oid.Contains(">") Or oid.Contains("|") Then
                MsgBox(ResourceComm.GetResourceInfo("M_TIdNotMeetFTPStoreRules"), MsgBoxStyle.Information)
                Return False
            End If
            ' The second character of a two-character id becomes the second directory level, so
            ' punctuation or a separator there is refused; for example "A." is rejected. Because
            ' And evaluates both sides, Substring(1, 1) runs for every id, and a one-character id
            ' throws here and ends in the outer Catch, which returns False.
            If (Char.IsPunctuation(CChar(oid.Substring(1, 1).ToUpper())) Or Char.IsSeparator(CChar(oid.Substring(1, 1).ToUpper()))) And oid.Length = 2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_TIdNotMeetFTPStoreRules"), MsgBoxStyle.Information)
                Return False
            End If
            '先获取ftpServerName缓存中的用户名和密码
            If Not GetFTPInfo(ftpServerName) Then
                Return False
            End If
            Dim srcFile As FileInfo
            ' FileInfo does not require the file to exist, so the existence check below is what
            ' actually stops a missing source file.
            If Not localPath = "" Then '　从本地上传
                '原始文件信息
                srcFile = New FileInfo(localPath)
                ext = srcFile.Extension
                If Not File.Exists(localPath) Then
                    Return False
                End If
                ''加密文件信息
                If Not encryptKey = "" Then 'need Encrypt
                    'copy压缩提取后的文件扩展名和原始文档信息扩展名一致
                    encryptLocalPath = g_PdmSystem.TempFolder & "\temp" & ext
                    ' File.Copy overwrites, so a temp file left by an earlier upload is replaced.
                    System.IO.File.Copy(localPath, encryptLocalPath, True)
                    '加密后的文件
                    remoteOid = localPath.Substring(0, localPath.LastIndexOf("\") + 1) & "Encrypted"
                    ' The encrypted output is written to a file named "Encrypted" beside the
                    ' source. DownLoadTran expects that same name inside the archive whenever a
                    ' key is set.
                    Dim crypto As New FtpCryptography(encryptKey, encryptType)
                    crypto.Encrypt(encryptLocalPath, remoteOid)
                    ''删除temp文件
                    File.Delete(encryptLocalPath)
                Else
                    ' Without a key, the plain copy goes into the temp folder under the source's
                    ' own name, because Mid with InStrRev keeps the leading backslash. This
                    ' CopyFile call does not overwrite, so an existing file with that name throws
                    ' and the method returns False.
                    remoteOid = g_PdmSystem.TempFolder + Mid(localPath, InStrRev(localPath, "\"))
                    My.Computer.FileSystem.CopyFile(localPath, remoteOid)
                End If
                encryptLocalPath = localPath.Substring(0, localPath.LastIndexOf("\") + 1) & oid & sep & ver & ".tmp"
                ' When a file for this id and version is already stored, it is deleted first so
                ' that the new upload takes its place. With a non-empty version, GetDetailFile
                ' returns only the first match, in tempOid(0).
                If GetDetailFile(docType, oid, ftpServerName, ver, tempOid, tempSecondDir, tempThirdDir) Then
                    Try
                        ' This is the same directory path that FtpAccessUpLoad builds, so the old
                        ' file is looked for exactly where the new one will go.
                        If ftpClient.ChangeDirectory("/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & docType & "/" & tempSecondDir & "/" & tempThirdDir & "/") Then
                            ftpClient.DeleteFile(tempOid(0))
                        End If
                    Catch ex As Exception
                        MsgBox(ResourceComm.GetResourceInfo("M_UploadingDelOldTFailure"), MsgBoxStyle.Information)
                        Return False
                    End Try
                End If
                '压缩并上传。
                If Not Compress.CompressTo(remoteOid, encryptLocalPath) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_CompressionFailure"), MsgBoxStyle.Information)
                    If File.Exists(encryptLocalPath) Then File.Delete(encryptLocalPath)
                    If File.Exists(remoteOid) Then File.Delete(remoteOid)
                    Return False
                End If
                ' The encrypted or copied intermediate is no longer needed once it is inside the
                ' archive.
                If File.Exists(remoteOid) Then
                    File.Delete(remoteOid)
                End If
                remoteOid = localPath.Substring(0, localPath.LastIndexOf("\") + 1) & oid & sep & ver & sep & srcFile.Name & ".tmp"
                ' The archive is renamed rather than copied, so the path in encryptLocalPath no
                ' longer exists after this line.
                Rename(encryptLocalPath, remoteOid)
                ' FtpAccessUpLoad reports its own error, so this branch only cleans up the local
                ' files.
                If Not FtpAccessUpLoad(remoteOid, docType) Then
                    If File.Exists(encryptLocalPath) Then File.Delete(encryptLocalPath)
                    If File.Exists(remoteOid) Then File.Delete(remoteOid)
                    Return False
                End If
                If File.Exists(encryptLocalPath) Then File.Delete(encryptLocalPath)
                If File.Exists(remoteOid) Then File.Delete(remoteOid)
            Else
                'localPath如果不存在，说明是VC等编辑工具的复制，COPY的是文件右建“另存为”
                Try
                    ' The server name is passed empty because GetFTPInfo already configured the
                    ' client at the top of this method, and the stored name is searched under
                    ' oldVer.
                    If GetDetailFile(docType, oid, "", oldVer, tempOid, tempSecondDir, tempThirdDir) Then
                        '获取原来的id
                        If ftpClient.ChangeDirectory("/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & docType & "/" & tempSecondDir & "/" & tempThirdDir & "/") Then
                            '下载到本地
                            ftpClient.DownloadFile(tempOid(0), "c:\" & tempOid(0))
                        End If

                        secondDir = "C:\" & Split(tempOid(0), sep)(0) & sep & ver & sep & Split(tempOid(0), sep)(2)
                        Rename("C:\" & tempOid(0), secondDir)
                        ftpClient.UploadFile(secondDir)
                        File.Delete(secondDir)
                    Else
                        ' Here no stored file was found, so tempOid(0) still holds its initial
                        ' Nothing and the paths checked are only fixed prefixes.
                        If File.Exists("C:\" & tempOid(0)) Then
                            File.Delete("C:\" & tempOid(0))
                        End If
                        If File.Exists(secondDir) Then
                            File.Delete(secondDir)
                        End If
                        MsgBox(ResourceComm.GetResourceInfo("M_NoSourceFileAndNoHistoryVersionCannotCopy"), MsgBoxStyle.Information)
                        Return False
                    End If
                Catch ex As Exception
                    ' Same cleanup as the no-history branch, but reached when a download, rename
                    ' or upload throws.
                    If File.Exists("C:\" & tempOid(0)) Then
                        File.Delete("C:\" & tempOid(0))
                    End If
                    If File.Exists(secondDir) Then
                        File.Delete(secondDir)
                    End If
                    MsgBox(ResourceComm.GetResourceInfo("M_NoSourceFileAndNoHistoryVersionCannotCopy"), MsgBoxStyle.OkOnly)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            ' Removes the encrypted intermediate, or any other intermediate still on disk, when an
            ' unexpected exception leaves one behind.
            If remoteOid.EndsWith("Encrypted") Or File.Exists(remoteOid) Then System.IO.File.Delete(remoteOid)
            Return False
        Finally
            ' The connection is closed on every path.
            ftpClient.CloseConnection()
        End Try
    End Function

#Region " 获取首字母 "

    '根据区位码获取首字母
    Private Shared Function GetENTXT(ByVal gbCode As Integer) As String
        ' gbCode is read as row times 100 plus column, as in the existing comment above, and each
        ' range is half-open except Z, which includes 5589. For example, 1700 yields "B" because
        ' 1637 <= 1700 < 1833. No range returns I, U or V. A code outside every branch leaves the
        ' result as Nothing.
        If gbCode >= 1601 And gbCode < 1637 Then
            GetENTXT = "A"
        ElseIf gbCode >= 1637 And gbCode < 1833 Then
            GetENTXT = "B"
        ElseIf gbCode >= 1833 And gbCode < 2078 Then
            GetENTXT = "C"
        ElseIf gbCode >= 2078 And gbCode < 2274 Then
            GetENTXT = "D"
        ElseIf gbCode >= 2274 And gbCode < 2302 Then
            GetENTXT = "E"
        ElseIf gbCode >= 2302 And gbCode < 2433 Then
            GetENTXT = "F"
        ElseIf gbCode >= 2433 And gbCode < 2594 Then
            GetENTXT = "G"
        ElseIf gbCode >= 2594 And gbCode < 2787 Then
            GetENTXT = "H"
        ElseIf gbCode >= 2787 And gbCode < 3106 Then
            GetENTXT = "J"
        ElseIf gbCode >= 3106 And gbCode < 3212 Then
            GetENTXT = "K"
        ElseIf gbCode >= 3212 And gbCode < 3472 Then
            GetENTXT = "L"
        ElseIf gbCode >= 3472 And gbCode < 3635 Then
            GetENTXT = "M"
        ElseIf gbCode >= 3635 And gbCode < 3722 Then
            GetENTXT = "N"
        ElseIf gbCode >= 3722 And gbCode < 3730 Then
            GetENTXT = "O"
        ElseIf gbCode >= 3730 And gbCode < 3858 Then
            GetENTXT = "P"
        ElseIf gbCode >= 3858 And gbCode < 4027 Then
            GetENTXT = "Q"
        ElseIf gbCode >= 4027 And gbCode < 4086 Then
            GetENTXT = "R"
        ElseIf gbCode >= 4086 And gbCode < 4390 Then
            GetENTXT = "S"
        ElseIf gbCode >= 4390 And gbCode < 4558 Then
            GetENTXT = "T"
        ElseIf gbCode >= 4558 And gbCode < 4684 Then
            GetENTXT = "W"
        ElseIf gbCode >= 4684 And gbCode < 4925 Then
            GetENTXT = "X"
        ElseIf gbCode >= 4925 And gbCode < 5249 Then
            GetENTXT = "Y"
        ElseIf gbCode >= 5249 And gbCode <= 5589 Then
            GetENTXT = "Z"
        ElseIf gbCode >= 5601 And gbCode <= 8794 Then
            '处理5601-8794的内码没有对应值的情况
            Dim level2Initials As String
            level2Initials = "cjwgnspgcenegypbtwxzdxykygtpjnmjqmbsgzscyjsyyfpggbzgydywjkgaljswkbjqhyjwpdzlsgmrybywwccgznkydgttngjeyekzydcjnmcylqlypyqbqrpzslwbdgkjfyxjwcltbncxjjjjcxdtqsqzycdxxhgckbphffsspybgmxjbbyglbhlssmzmpjhsojnghdzcdklgjhsgqzhxqgkezzwymcscjnyetxadzpmdssmzjjqjyzcjjfwqjbdzbjgdnzcbwhgxhqkmwfbpbqdtjjzkqhylcgxfptyjyyzpsjlfchmqshgmmxsxjpkdcmbbqbefsjwhwwgckpylqbgldlcctnmaeddksjngkcsgxlhzaybdbtsdkdylhgymylcxpycjndqjwxqxfyyfjlejbzrwccqhqcsbzkymgplbmcrqcflnymyqmsqtrbcjthztqfrxchxmcjcjlxqgjmshzkbswxemdlckfsydsglycjjssjnqbjctyhbftdcyjdgwyghqfrxwckqkxebpdjpxjqsrmebwgjlbjslyysmdxlclqkxlhtjrjjmbjhxhwywcbhtrxxglhjhfbmgykldyxzpplggpmtcbbajjzyljtyanjgbjflqgdzyqcaxbkclecjsznslyzhlxlzcghbxzhznytdsbcjkdlzayffydlabbgqszkggldndnyskjshdlxxbcghxyggdjmmzngmmccgwzszxsjbznmlzdthcqydbdllscddnlkjyhjsycjlkohqasdhnhcsgaehdaashtcplcpqybsdmpjlpcjaqlcdhjjasprchngjnlhlyyqyhwzpnccgwwmzffjqqqqxxaclbhkdjxdgmmydjxzllsygxgkjrywzwyclzmcsjzldbndcfcxyhlschycjqppqagmnyxpfrkssbjlyxyjjglnscmhcwwmnzjjlhmhchsyppttxrycsxbyhcsmxjsxnbwgpxxtaybgajcxlypdccwqocwkccsbnhcpdyznbcyytyckskybsqkkytqqxfcwchcwkelcqbsqyjqcclmthsywhmktlkjlychwheqjhtjhppqpqscfymmcmgbmhglgsllysdllljpchmjhwljcyhzjxhdxjlhxrswlwzjcbxmhzqxsdzpmgfcsglsdymjshxpjxomyqknmyblrthbcftpmgyxlchlhlzylxgsssscclsldclepbhshxyyfhbmgdfycnjqwlqhjjcywjztejjdhfblqxtqkwhdchqxagtlxljxmsljhdzkzjecxjcjnmbbjcsfywkbjzghysdcpqyrsljpclpwxsdwejbjcbcnaytmgmbapclyqbclzxcbnmsggfnzjjbzsfqyndxhpcqkzczwalsbccjxpozgwkybsgxfcfcdkhjbstlqfsgdslqwzkxtmhsbgzhjcrglyjbpmljsxlcjqqhzmjczydjwbmjklddpmjegxyhylxhlqyqhkycwcjmyhxnatjhyccxzpcqlbzwwwtwbqcmlbmynjcccxbbsnzzljpljxyztzlgcldcklyrzzgqtgjhhgjljaxfgfjzslcfdqzlclgjdjcsnclljpjqdcclcjxmyzftsxgcgsbrzxjqqcczhgyjdjqqlzxjyldlbcyamcstylbdjbyregklzdzhldszchznwczcllwjqjjjkdgjcolbbzppglghtgzcygezmycnqcycyhbhgxkamtxyxnbskyzzgjzlqjdfcjxdygjqjjpmgwgjjjpkjsbgbmmcjssclpqpdxcdyykypcjddyygywchjrtgcnyqldkljczzgzccjgdyksgpzmdlcphnjafyzdjcnmwescsglbtzcgmsdllyxqsxsbljsbbsgghfjlwpmzjnlyywdqshzxtyywhmcyhywdbxbtlmswyyfsbjcbdxxlhjhfpsxzqhfzmqcztqcxzxrdkdjhnnyzqqfnqdmmgnydxmjgdhcdycbffallztdltfkmxqzdngeqdbdczjdxbzgsqqddjcmbkxffxmkdmcsychzcmljdjynhprsjmkmpcklgdbqtfzswtfgglyplljzhgjjgypzltcsmcnbtjbhfkdhbyzgkpbbymtdlsxsbnpdkleycjnycdykzddhqgsdzsctarlltkzlgecllkjljjaqnbdggghfjtzqjsecshalqfmmgjnlyjbbtmlycxdcjpldlpcqdhsycbzsckbzmsljflhrbjsnbrgjhxpdgdjybzgdlgcsezgxlblgyxtwmabchecmwyjyzlljjshlgndjlslygkdzpzxjyyzlpcxszfgwyydlyhcljscmbjhblyjlycblydpdqysxktbytdkdxjypcnrjmfdjgklccjbctbjddbblblcdqrppxjcglzcshltoljnmdddlngkaqakgjgyhheznmshrphqqjchgmfprxcjgdychghlyrzqlcngjnzsqdkqjymszswlcfqjqxgbggxmdjwlmcrnfkkfsyyljbmqammmycctbshcptxxzzsmphfshmclmldjfyqxsdyjdjjzzhqpdszglssjbckbxyqzjsgpsxjzqznqtbdkwxjkhhgflbcsmdldgdzdblzkycqnncsybzbfglzzxswmsccmqnjqsbdqsjtxxmbldxcclzshzcxrqjgjylxzfjphymzqqydfqjjlcznzjcdgzygcdxmzysctlkphtxhtlbjxjlxscdqccbbqjfqzfsltjbtkqbsxjjljchczdbzjdczjccprnlqcgpfczlclcxzdmxmphgsgzgszzqjxlwtjpfsyaslcjbtckwcwmytcsjjljcqlwzmalbxyfbpnlschtgjwejjxxglljstgshjqlzfkcgnndszfdeqfhbsaqdgylbxmmygszldydjmjjrgbjgkgdhgkblgkbdmbylxwcxyttybkmrjjzxqjbhlmhmjjzmqasldcyxyqdlqcafywyxqhz"
            ' Row 56 starts at position 1 of level2Initials and each row takes 94 cells, so 5601 reads
            ' position 1 and 8794 reads (87 - 56) * 94 + 94 = 3008. Mid is one-based and gives
            ' an empty string past the end. Letters taken from level2Initials are lowercase, unlike the
            ' ones returned above.
            GetENTXT = Mid(level2Initials, (CInt(Left(CStr(gbCode), 2)) - 56) * 94 + CInt(Right(CStr(gbCode), 2)), 1)
        End If
    End Function

    '获取一个汉字的首字母
    Private Shared Function GetLetter(ByVal cnTxt As String) As String
        ' Asc reads the first character in the current ANSI code page, and single-byte codes 0 to
        ' 255 are returned unchanged. ASCII letters and digits therefore become directory names as
        ' they stand.
        If Asc(cnTxt) >= 0 And Asc(cnTxt) < 256 Then
            '非中文字符则返回原字符串
            GetLetter = cnTxt
        Else
            Dim CodeValue As Integer
            '汉字的编码
            CodeValue = CInt(Format(((Asc(cnTxt) + 65536) \ 256 - 160), "00") & Format(((Asc(cnTxt) + 65536) Mod 256 - 160), "00"))
            GetLetter = GetENTXT(CodeValue)
        End If
    End Function

#End Region

    ''' <summary>
    ''' Walks down from the root, creating each missing level (server-database, document type, first
    ''' letter, second letter), and uploads into the last one. Shows the exception text and returns
    ''' False on any failure.
    ''' </summary>
    Private Shared Function FtpAccessUpLoad(ByVal localPath As String, ByVal docType As String) As Boolean
        Try
            Dim appserverName As String = g_PdmSystem.AppServer
            Dim databaseName As String = g_PdmSystem.DbName
            Dim upFile As New FileInfo(localPath)
            Dim secondDir As String
            Dim thirdDir As String
            GetSubDir(upFile.Name, secondDir, thirdDir)
            ftpClient.ChangeDirectory("/")
            Dim dirName As String = appserverName & "-" & databaseName
            If Not ftpClient.DirIsExist(dirName) Then
                ftpClient.CreateDirectory(dirName)
            End If

            ftpClient.ChangeDirectory(dirName)
            dirName = docType
            If Not ftpClient.DirIsExist(dirName) Then
                ftpClient.CreateDirectory(dirName)
            End If

            ftpClient.ChangeDirectory(dirName)
            dirName = secondDir
            If Not ftpClient.DirIsExist(dirName) Then
                ftpClient.CreateDirectory(dirName)
            End If

            ftpClient.ChangeDirectory(dirName)
            dirName = thirdDir
            If Not ftpClient.DirIsExist(dirName) Then
                ftpClient.CreateDirectory(dirName)
            End If

            ftpClient.ChangeDirectory(dirName)
            ftpClient.UploadFile(localPath)
            Return True
        Catch ex As Exception
            FtpAccessUpLoad = False
            MsgBox(ex.Message)
        End Try
    End Function

#End Region


#Region "Download"

    ''' <summary>
    ''' Finds the stored name and downloads it into localPath. It then renames the file back to its
    ''' archive name, expands it, and decrypts it when a key is set. Finally it either renames the
    ''' result to SaveAsName or returns the result's full path through SaveAsName. Returns False
    ''' when the lookup, the download or any later step fails.
    ''' </summary>
    Public Shared Function DownLoadTran(ByVal ftpServerName As String, ByVal docType As String, ByVal oid As String, ByVal ver As String, ByVal localPath As String, Optional ByRef SaveAsName As String = "") As Boolean
        Dim secondDir As String
        Dim thirdDir As String
        Dim temp() As String
        If GetDetailFile(docType, oid, ftpServerName, ver, temp, secondDir, thirdDir) Then
            Try
                ' Uses the same remote path as the upload, with secondDir and thirdDir filled by
                ' GetDetailFile.
                If ftpClient.ChangeDirectory("/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & docType & "/" & secondDir & "/" & thirdDir & "/") Then
                    ftpClient.DownloadFile(temp(0), localPath & "\" & temp(0))
                End If
                ftpClient.CloseConnection()
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If

        Dim ext As String = String.Empty
        Dim encryptLocalPath As String = String.Empty
        Dim encryptName As String = String.Empty
        Try
            '解压
            If Not encryptKey = "" Then
                'copy压缩提取后的文件扩展名和原始文档信息扩展名一致
                encryptLocalPath = "Encrypted"
            Else
                encryptLocalPath = Split(temp(0), sep)(2).Substring(0, Split(temp(0), sep)(2).LastIndexOf("."))
            End If

            If Not localPath.Trim.EndsWith("\") Then
                localPath &= "\"
            End If

            If File.Exists(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp") Then File.Delete(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp")
            Rename(localPath & temp(0), localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp")

            ' ExpandTo is given the archive, the expected entry name and the target folder. On
            ' failure, any partial entry and the archive are deleted.
            If Not Compress.ExpandTo(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp", encryptLocalPath, localPath) Then
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_DecompressionFailure"), MsgBoxStyle.Information)
                If File.Exists(localPath & encryptLocalPath) Then File.Delete(localPath & encryptLocalPath)
                If File.Exists(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp") Then File.Delete(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp")
                Return False
            End If
            '删除源文件
            '删除.tmp文件
            If File.Exists(localPath & temp(0)) Then File.Delete(localPath & temp(0))
            ' The downloaded name was moved by Rename above, so the check before this line finds
            ' nothing, and this line removes the archive.
            If File.Exists(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp") Then System.IO.File.Delete(localPath & temp(0).Substring(0, temp(0).LastIndexOf(sep)) & ".tmp")
            ' encryptName is set only in this branch, and the SaveAs step uses an empty
            ' encryptName to tell that no decryption took place.
            If Not encryptKey = "" Then
                Dim crypto As New FtpCryptography(encryptKey, encryptType)
                encryptName = Split(temp(0), sep)(2).Substring(0, Split(temp(0), sep)(2).LastIndexOf("."))
                crypto.Decrypt(localPath & encryptLocalPath, localPath & encryptName)
                If File.Exists(localPath & encryptLocalPath) Then File.Delete(localPath & encryptLocalPath)
            End If
            ' SaveAsName works both ways. When a name is passed in, the result is renamed to it
            ' inside localPath. When it is empty, it receives the full path: for example,
            ' localPath "D:\work" without a key yields "D:\work\plan.doc".
            If Not SaveAsName = "" Then
                '如果是另存为，将文件名没到用户“保存路径和文件名”中
                If Not encryptName = "" Then
                    Rename(localPath & encryptName, localPath & SaveAsName)
                Else
                    Rename(localPath & encryptLocalPath, localPath & SaveAsName)
                End If
            Else
                '非另存为，则向上层函数传配置路径 + 文件名
                SaveAsName = localPath & IIf(encryptName = "", encryptLocalPath, encryptName).ToString
            End If
            Return True
        Catch ex As Exception
            ' Every exception in the unpacking stage ends here with the same message and a False
            ' result.
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_NoMatchFTPSiteFindRelatePersonSet"), MsgBoxStyle.Information)
            Return False
        End Try
    End Function
#End Region


#Region "Delete FTP File"

    ''' <summary>
    ''' Removes stored files for an id. With a version, each name GetDetailFile returned is deleted,
    ''' and the first failure shows a message and returns False. With an empty version, only temp(0)
    ''' is deleted. Returns False when nothing is found or when anything throws.
    ''' </summary>
    Public Shared Function DelFtpFile(ByVal ftpServerName As String, ByVal docType As String, ByVal oid As String, Optional ByVal ver As String = "") As Boolean
        Dim secondDir As String = String.Empty
        Dim thirdDir As String = String.Empty
        Dim temp() As String
        Try
            If GetDetailFile(docType, oid, ftpServerName, ver, temp, secondDir, thirdDir) Then
                If Not ver = "" Then

                    '打开ftp访问权限
                    '判断ftp上是否有此文件
                    If ftpClient.ChangeDirectory(g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & docType & "/" & secondDir & "/" & thirdDir & "/") Then
                        ' GetDetailFile stops at its first match when a version is given, so temp
                        ' holds a single name on this path.
                        For i As Integer = 0 To UBound(temp)
                            If Not ftpClient.DeleteFile(temp(i)) Then
                                '如果性能未过滤，况且当文件夹删除时，
                                '会出现文件已被删除菜单选项会显示绿对号时，
                                '点删除时会提示下列信息，应该提升为错误信息，
                                '因为在文件夹同一层会有其它版本的文件
                                '但是，测试到过早期版本文件夹，还是有最新的相关文件
                                '此时，会出现找不到名的文件相关文件的错误，还有，
                                '著无此文件没有文件文件相关信息，复制行号提示文件已被删除
                                DelFtpFile = False
                                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_delete") & "【" & oid & "】" & Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_RelateFileFailure"))
                                Exit Function
                            End If

                        Next i
                    End If

                Else
                    '历史版本文件不为空时也要删除该文件
                    If Not ftpClient.DeleteFile(temp(0)) Then
                        DelFtpFile = False
                        Exit Function
                    End If
                End If
                DelFtpFile = True
            Else
                DelFtpFile = False
            End If


        Catch ex As Exception
            DelFtpFile = False
        End Try

    End Function

#End Region

#Region " 获取文件存放目录 "

    ''' <summary>
    ''' The first directory is the first character, upper-cased and passed through GetLetter. The
    ''' second directory is the second character, or the third when the second is ".", and
    ''' two-character ids use their second character. For example, "A.7x" gives A and 7, and "ab"
    ''' gives A and B. GetDetailFile repeats this rule inline, so the two must change together.
    ''' </summary>
    Private Shared Sub GetSubDir(ByVal oid As String, ByRef secondDir As String, ByRef thirdDir As String)
        '文件存放的目录在数据库中定义
        secondDir = oid.Substring(0, 1).ToUpper
        secondDir = GetLetter(secondDir)

        If oid.Length > 2 Then
            thirdDir = IIf(oid.Substring(1, 1).ToUpper = ".", oid.Substring(2, 1).ToUpper, oid.Substring(1, 1).ToUpper).ToString
        Else
            thirdDir = oid.Substring(1, 1).ToUpper
        End If
        thirdDir = GetLetter(thirdDir)

    End Sub

#End Region

#Region "获取文件的相关信息"
    ''' <summary>
    ''' Returns True and fills temp with stored names when the id is found in its remote directory,
    ''' and also returns the two directory letters. An empty ftpServerName skips GetFTPInfo and uses
    ''' whatever the shared client was last set to. Any listing failure returns False.
    ''' </summary>
    Public Shared Function GetDetailFile( _
    ByVal docType As String, _
    ByVal oid As String, _
    Optional ByVal ftpServerName As String = "", _
    Optional ByVal ver As String = "", _
    Optional ByRef temp() As String = Nothing, _
    Optional ByRef rootDir As String = "", _
    Optional ByRef subDir As String = "") As Boolean

        Dim originFTPFiles() As String
        Dim i As Integer
        Dim orgFileName As String = String.Empty '源ID对应的文件名
        Dim isIDEqual As Boolean
        Dim j As Integer
        Try
            If ftpServerName = "" Then
            ElseIf Not GetFTPInfo(ftpServerName) Then
                GetDetailFile = False
                Exit Function
            End If

            '找到OID文件（忘记时候可能查询了，所以PDM中不能丢失记录，必须拉入PDM中才能）
            rootDir = oid.Substring(0, 1).ToUpper
            rootDir = GetLetter(rootDir)
            If oid.Length > 2 Then
                subDir = IIf(oid.Substring(1, 1).ToUpper = ".", oid.Substring(2, 1).ToUpper, oid.Substring(1, 1).ToUpper).ToString
            Else
                subDir = oid.Substring(1, 1).ToUpper
            End If
            subDir = GetLetter(subDir)
            Try
                ' The listing is filtered on the server by the id followed by the separator, and
                ' the connection is closed right after so that callers can reconnect.
                ftpClient.ChangeDirectory("/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & docType & "/" & rootDir & "/" & subDir & "/")
                originFTPFiles = ftpClient.GetFileList(oid & sep & "*")
                ftpClient.CloseConnection()
            Catch ex As Exception
                GetDetailFile = False
                Exit Function
            End Try
            ' The loop ends at Length - 2, so the final entry of the returned list is never
            ' examined.
            For i = 0 To originFTPFiles.Length - 2
                orgFileName = originFTPFiles(i)
                '列表中的文件名只能是单纯的文件名，不能带有目录部分
                If orgFileName Is Nothing OrElse orgFileName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 _
                    OrElse Not Path.GetFileName(orgFileName) = orgFileName Then
                    Continue For
                End If
                ' Without a version, only the id part is compared, trimmed and case-insensitive,
                ' and the scan goes on to add further names. With a version, the name must start
                ' with id, separator, version and separator exactly, including case.
                If ver = "" Then '去掉版本号和大小写的影响(即时没有记录，而只传大小写，没有升到服务器)
                    If Split(orgFileName, sep)(0).Trim().ToLower() = oid.Trim().ToLower() Then
                        isIDEqual = True
                    End If
                Else
                    If orgFileName.StartsWith(oid & sep & ver & sep) Then
                        isIDEqual = True
                    End If
                End If
                If isIDEqual Then
                    ' ReDim Preserve grows temp by one slot per hit, so temp(0) is the first hit.
                    ' The result stays False when nothing matches.
                    ReDim Preserve temp(j)
                    temp(j) = orgFileName
                    GetDetailFile = True
                    If Not ver = "" Then
                        Exit Function
                    Else
                        j += 1
                    End If
                End If
            Next
        Catch ex As Exception
            GetDetailFile = False
        End Try

    End Function

#End Region

#Region "获取FTP信息"

    Public Shared Function GetFTPInfo(ByVal ftpServerName As String) As Boolean
        '界面传入服务器名，从缓存中获取账号和密码
        ftpWebsite = String.Empty
        For i As Integer = 0 To UBound(g_FtpServers)
            If g_FtpServers(i).name.ToLower = ftpServerName.ToLower Then
                If g_FtpServers(i).ftpAddress.Trim.StartsWith("ftp://") Then
                    ftpWebsite = g_FtpServers(i).ftpAddress.Substring(6)
                Else
                    ftpWebsite = g_FtpServers(i).ftpAddress
                End If
                If ftpWebsite.EndsWith("/") Then
                    ftpWebsite = ftpWebsite.Remove(ftpWebsite.Length - 1, 1)
                End If
                userID = g_FtpServers(i).ftpUser
                pwd = g_FtpServers(i).ftpUserPassword
                encryptKey = g_FtpServers(i).encryptKey
                ' An encryption type of "0" selects des; any other value selects aes.
                encryptType = IIf(CStr(g_FtpServers(i).ftpEncryptType) = "0", "des", "aes").ToString
                port = g_FtpServers(i).ftpPort
                Exit For
            End If
        Next
        'Cache没有找到，逻辑上是不可能的，除非FTP服务器名丢失？
        If ftpWebsite = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_NoMatchFTPSitePCheck"), MsgBoxStyle.Information)
            Return False
        End If
        ftpClient.RemoteHostFTPServer = ftpWebsite
        ftpClient.RemotePort = CInt(port)
        ftpClient.RemotePath = "."
        ftpClient.RemoteUser = userID
        ftpClient.RemotePassword = pwd

        Return True
    End Function

#End Region

#Region "上传备份文件"
    ''' <summary>
    ''' Makes sure the path server-database/FTPBackup/current user exists, trims the older .rar
    ''' archives there, then compresses each .dis file in diskPath on its own and uploads it.
    ''' Returns False on any exception.
    ''' </summary>
    Public Shared Function UpLoadBackupFile(ByVal ftpServerName As String, ByVal backupTotal As String, ByVal diskPath As String, ByVal nowDates As String) As Boolean
        Try
            If Not GetFTPInfo(ftpServerName) Then
                Return False
            End If
            Dim bDirCreated As Boolean = False
            Dim pathftp As String = "/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/"
            If Not ftpClient.DirIsExist(pathftp) Then
                ftpClient.CreateDirectory(pathftp)
            End If

            pathftp = "/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & "FTPBackup/"
            If Not ftpClient.DirIsExist(pathftp) Then
                ftpClient.CreateDirectory(pathftp)
            End If

            pathftp = "/" & g_PdmSystem.AppServer & "-" & g_PdmSystem.DbName & "/" & "FTPBackup/" & g_PdmSystem.CurUser & "/"
            If Not ftpClient.DirIsExist(pathftp) Then
                ftpClient.CreateDirectory(pathftp)
                bDirCreated = True
            End If
            ftpClient.ChangeDirectory(pathftp)

            ' A directory created just now is empty, so pruning only happens when it already
            ' existed.
            If Not bDirCreated Then '该目录存在
                Dim fileListSrv() As String = ftpClient.GetFileList("*.rar")
                If fileListSrv.Length - 1 >= CInt(backupTotal) Then
                    Dim j As Integer
                    ' With 6 listed names and backupTotal 3, the check 5 >= 3 holds and the names
                    ' at list positions 0 to 2 are deleted.
                    Dim nStart As Integer = fileListSrv.Length - CInt(backupTotal)
                    For j = 0 To nStart - 1
                        ftpClient.DeleteFile(fileListSrv(j))
                    Next
                End If
            End If

            Dim arcFile As String = ""
            Dim srcFile As String = ""
            Dim pos As Integer
            ' Each file is compressed to the fixed name ~bigFile0.rar and then renamed away, which
            ' frees that name for the next file. diskPath is joined directly, so it must end with
            ' a backslash.
            For Each disFile As String In Directory.GetFiles(diskPath, "*.dis")
                arcFile = diskPath & "~bigFile0.rar"

                '仅压缩所有的*.dis文件，然后改名很有上传
                Compress.CompressTo(disFile, arcFile)
                ' pos starts at 0 and numbers the archives in one run; for example, nowDates N and
                ' data.dis give "N(0)__data.rar". RenameFile takes only the new file name, while
                ' srcFile holds the full path used for the upload and the delete.
                srcFile = diskPath & nowDates & "(" & pos & ")__" & disFile.Substring(disFile.LastIndexOf("\") + 1, disFile.LastIndexOf(".") - disFile.LastIndexOf("\") - 1) & ".rar"
                My.Computer.FileSystem.RenameFile(arcFile, nowDates & "(" & pos & ")__" & disFile.Substring(disFile.LastIndexOf("\") + 1, disFile.LastIndexOf(".") - disFile.LastIndexOf("\") - 1) & ".rar")
                ftpClient.UploadFile(srcFile)
                pos = pos + 1
                File.Delete(srcFile)
            Next

            ftpClient.CloseConnection()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "旧版本遗留，与OID不相干"

    ''' <summary>
    ''' Splits the backslash path and walks down from the root, creating each missing level, so
    ''' "a\b" creates b inside a. There is no Try here, so client exceptions reach the caller.
    ''' </summary>
    Public Shared Function CreateFolder(ByVal ftpServerName As String, ByVal folderPath As String) As Boolean
        If Not GetFTPInfo(ftpServerName) Then
            Return False
        End If

        ftpClient.ChangeDirectory("\")
        Dim bSucceeded As Boolean
        Dim dirArray() As String = Split(folderPath, "\")
        For i As Integer = 0 To UBound(dirArray)
            If Not ftpClient.DirIsExist(dirArray(i)) Then
                ftpClient.CreateDirectory(dirArray(i))
            End If
            ftpClient.ChangeDirectory(dirArray(i))
        Next
        bSucceeded = True
        ftpClient.CloseConnection()
        Return bSucceeded
    End Function

    ''' <summary>
    ''' Walks into folderPath and renames oldName to newName there. The method returns True whenever
    ''' nothing throws, because the result of RenameFile is not examined.
    ''' </summary>
    Public Shared Function RenameFolder(ByVal ftpServerName As String, ByVal folderPath As String, ByVal oldName As String, ByVal newName As String) As Boolean
        If Not GetFTPInfo(ftpServerName) Then
            Return False
        End If

        ftpClient.ChangeDirectory("\")

        Dim dirArray() As String = Split(folderPath, "\")
        For i As Integer = 0 To UBound(dirArray)
            ftpClient.ChangeDirectory(dirArray(i))
        Next
        Dim bSucceeded As Boolean
        ftpClient.RenameFile(oldName, newName)
        bSucceeded = True
        ftpClient.CloseConnection()
        Return bSucceeded
    End Function

    ''' <summary>
    ''' Copies the local file beside itself as oid__ver__name.ext, uploads the copy into folderPath,
    ''' and deletes it. For example, "D:\d\plan.doc" with A12 and 3 becomes "D:\d\A12__3__plan.doc".
    ''' The file name must contain a dot after the last backslash; otherwise the Substring length
    ''' goes negative and the call throws.
    ''' </summary>
    Public Shared Function UploadFile(ByVal ftpServerName As String, ByVal folderPath As String, ByVal fileNameWithFullPath As String, ByVal oid As String, ByVal ver As String) As Boolean
        If Not GetFTPInfo(ftpServerName) Then
            Return False
        End If

        Dim fileName, tmpName, baseDir As String
        fileName = fileNameWithFullPath.Substring(fileNameWithFullPath.LastIndexOf("\") + 1, fileNameWithFullPath.LastIndexOf(".") - fileNameWithFullPath.LastIndexOf("\") - 1)
        baseDir = fileNameWithFullPath.Substring(0, fileNameWithFullPath.LastIndexOf("\") + 1)

        Dim ext As String = fileNameWithFullPath.Substring(fileNameWithFullPath.LastIndexOf(".") + 1)
        tmpName = oid & "__" & ver & "__" & fileName
        My.Computer.FileSystem.CopyFile(fileNameWithFullPath, baseDir & tmpName & "." & ext)

        ftpClient.ChangeDirectory("\")

        Dim dirArray() As String = Split(folderPath, "\")
        For i As Integer = 0 To UBound(dirArray)
            ftpClient.ChangeDirectory(dirArray(i))
        Next
        ftpClient.UploadFile(baseDir & tmpName & "." & ext)
        ftpClient.CloseConnection()
        My.Computer.FileSystem.DeleteFile(baseDir & tmpName & "." & ext)

        Return True
    End Function

    ''' <summary>
    ''' Finds the first file starting with oid__ver__ in folderPath and saves it as
    ''' filePath\fileName. Returns False when listing or downloading throws, including when the list
    ''' is empty.
    ''' </summary>
    Public Shared Function DownloadFile(ByVal ftpServerName As String, ByVal folderPath As String, ByVal filePath As String, ByVal fileName As String, ByVal oid As String, ByVal ver As String) As Boolean
        If Not GetFTPInfo(ftpServerName) Then
            Return False
        End If
        ftpClient.ChangeDirectory("\")
        Dim dirArray() As String
        Dim fileArray() As String


        dirArray = Split(folderPath, "\")
        For i As Integer = 0 To UBound(dirArray)
            ftpClient.ChangeDirectory(dirArray(i))
        Next

        Try
            fileArray = ftpClient.GetFileList(oid & "__" & ver & "__" & "*")
            ftpClient.DownloadFile(fileArray(0), filePath & "\" & fileName)
            ftpClient.CloseConnection()
        Catch ex As Exception
            Return False
        End Try
        DownloadFile = True
    End Function

    ''' <summary>
    ''' An empty version lists oid__* and so deletes every version of the id; otherwise only
    ''' oid__ver__* is matched.
    ''' </summary>
    Public Shared Function DeleteFile(ByVal ftpServerName As String, ByVal folderPath As String, ByVal oid As String, ByVal ver As String) As Boolean
        If Not GetFTPInfo(ftpServerName) Then
            Return False
        End If

        ftpClient.ChangeDirectory("\")

        Dim dirArray() As String
        Dim fileArray() As String
        Dim bSucceeded As Boolean

        dirArray = Split(folderPath, "\")
        For i As Integer = 0 To UBound(dirArray)
            ftpClient.ChangeDirectory(dirArray(i))
        Next

        Try
            If ver = "" Then
                fileArray = ftpClient.GetFileList(oid & "__" & "*")
            Else
                fileArray = ftpClient.GetFileList(oid & "__" & ver & "__" & "*")
            End If

            ' As in GetDetailFile, the last list entry is skipped, and the result of each delete
            ' is not checked.
            For i As Integer = 0 To fileArray.Length - 2
                ftpClient.DeleteFile(fileArray(i))
            Next
            ftpClient.CloseConnection()
            bSucceeded = True
        Catch ex As Exception
            bSucceeded = False
        End Try
        Return bSucceeded
    End Function

#End Region

End Class
#End Region
