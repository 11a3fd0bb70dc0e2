''' <summary>
''' Paths, folders and files: the application's own folders, the per-user settings folders,
''' file-name helpers and a folder listing.
''' </summary>
Public Module basFile

    ''' <summary>pGetPath2FileListNet が返すファイル 1 件.</summary>
    Public Structure pinfFile
        ''' <summary>
        ''' Full path and byte length of one listed file.
        ''' </summary>
        Public FullName As String
        Public Size As Long
    End Structure

    ''' <summary>
    ''' The name helpers below treat both slash forms as separators.
    ''' </summary>
    Private ReadOnly mSEPARATOR() As Char = {"\"c, "/"c}

    '----------------------------------------------------------------------------
    '　機能：フォルダとファイル名を結合する(\ / どちらの区切りでも可).
    '----------------------------------------------------------------------------
    Public Function pAdd_PathFile(strPath As String, strFile As String) As String
        ' Leading separators are trimmed from the file part because Path.Combine returns the
        ' second argument alone when it is rooted. For example, ("C:\a", "\b.txt") gives
        ' "C:\a\b.txt". Nothing in either argument counts as "".
        Return IO.Path.Combine(basComm.pIn2String(strPath), basComm.pIn2String(strFile).TrimStart(mSEPARATOR))
    End Function

    Public Function pAdd_PathFileNet(strPath As String, strFile As String) As String
        Return pAdd_PathFile(strPath, strFile)
    End Function

    ''' <summary>実行ファイルのフォルダ(末尾の区切りなし).</summary>
    Public Function pAppPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>実行ファイルのフォルダ(末尾に区切りあり).</summary>
    Public Function pGetAppPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function pGetAppExeNameFull() As String
        Return Application.ExecutablePath
    End Function

    ''' <summary>製品名.</summary>
    Public Function pGetApp2RouteName() As String
        Return Application.ProductName
    End Function

    ''' <summary>実行ファイル名(拡張子なし).</summary>
    Public Function pGetApp2RouteExecuteName() As String
        ' mGetUserAppPath uses this name as the last folder level of the per-user folders.
        Return IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
    End Function

    Public Function pGetPath2DeskTop() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    End Function

    Public Function pGetPath2Temp() As String
        Return IO.Path.GetTempPath()
    End Function

    '----------------------------------------------------------------------------
    '　機能：ユーザー単位のフォルダ <特殊フォルダ>\<strMaker>\<実行ファイル名> を作成して返す.
    '----------------------------------------------------------------------------
    Private Function mGetUserAppPath(eFolder As Environment.SpecialFolder, strMaker As String) As String
        ' The folder is created on every call. A failure is ignored, so the returned path may not
        ' exist.
        Dim strPath As String = IO.Path.Combine(Environment.GetFolderPath(eFolder), strMaker, pGetApp2RouteExecuteName())
        pCreatePath(strPath)
        Return strPath
    End Function

    ''' <summary>ローカル(非移動)のユーザーフォルダ: 出力先の既定.</summary>
    Public Function pGetPath2GalratecAppExeRoute() As String
        ' LocalApplicationData stays on this machine, while the two ApplicationData variants below
        ' sit in the roaming profile folder.
        Return mGetUserAppPath(Environment.SpecialFolder.LocalApplicationData, "Galratec")
    End Function

    ''' <summary>画面ごとの設定ファイルの保存先.</summary>
    Public Function pGetPath2AppDataRoamingGalratecAppExeRoute() As String
        Return mGetUserAppPath(Environment.SpecialFolder.ApplicationData, "Galratec")
    End Function

    ''' <summary>接続先・ユーザー単位の設定(Setting)などの保存先.</summary>
    Public Function pGetPath2AppDataRoamingNasubyAppExeRoute() As String
        Return mGetUserAppPath(Environment.SpecialFolder.ApplicationData, "Nasuby")
    End Function

    '----------------------------------------------------------------------------
    '　機能：フォルダを(途中の階層も)作成する.
    '　戻値：ok = 作成済み/存在する, failed = 作成できない
    '----------------------------------------------------------------------------
    Public Function pCreatePath(strPath As String) As eRetCode
        Try
            ' CreateDirectory builds every missing level and does nothing when the folder already
            ' exists, so ok covers both cases.
            IO.Directory.CreateDirectory(strPath)
            Return eRetCode.ok
        Catch ex As Exception
            Return eRetCode.failed
        End Try
    End Function

    Public Function pCreateFolder(strPath As String) As eRetCode
        Return pCreatePath(strPath)
    End Function

    ''' <summary>ok = ファイルが存在する.</summary>
    Public Function pChk_File(strFile As String) As eRetCode
        ' Returns eRetCode rather than Boolean, so callers compare the result with ok.
        Return If(IO.File.Exists(strFile), eRetCode.ok, eRetCode.failed)
    End Function

    ''' <summary>ok = フォルダが存在する.</summary>
    Public Function pChk_Folder(strPath As String) As eRetCode
        Return If(IO.Directory.Exists(strPath), eRetCode.ok, eRetCode.failed)
    End Function

    '----------------------------------------------------------------------------
    '　機能：ファイルを削除する(無ければ何もしない).
    '　引数：rMsg - [out] エラーメッセージ
    '----------------------------------------------------------------------------
    Public Function pFileDelete(strFile As String, ByRef rMsg As String) As eRetCode
        Try
            ' rMsg is written only on failure and otherwise keeps its earlier value.
            If IO.File.Exists(strFile) Then IO.File.Delete(strFile)
            Return eRetCode.ok
        Catch ex As Exception
            rMsg = ex.Message
            Return eRetCode.failed
        End Try
    End Function

    ''' <summary>フォルダを配下ごと削除する.</summary>
    Public Function pFolderDelete(strPath As String) As eRetCode
        Try
            ' True deletes all files and subfolders as well. A folder that does not exist counts
            ' as ok.
            If IO.Directory.Exists(strPath) Then IO.Directory.Delete(strPath, True)
            Return eRetCode.ok
        Catch ex As Exception
            Return eRetCode.failed
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：フォルダ/ファイルを OS の関連付けで開く(Linux は xdg-open). 例外は返さない.
    '----------------------------------------------------------------------------
    Public Function pOpenExplorer(strPath As String) As eRetCode
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The path is quoted so that spaces do not split it into several arguments for
                ' xdg-open.
                Process.Start("xdg-open", """" & strPath & """")
            Else
                ' Only the path is passed, so the file association chooses the program.
                Process.Start(strPath)
            End If
            Return eRetCode.ok
        Catch ex As Exception
            Return eRetCode.failed
        End Try
    End Function

    ''' <summary>パス付きファイル名のフォルダ部分(区切りなし).</summary>
    Public Function pGetFilePathName2PathName(strFile As String) As String
        ' With no separator, LastIndexOfAny gives -1, which is clamped to 0, so the result is "".
        ' "C:\a\b.txt" gives "C:\a".
        Return Left(strFile, Math.Max(strFile.LastIndexOfAny(mSEPARATOR), 0))
    End Function

    Public Function pGetFilePathName2FileNameNet(strFile As String) As String
        ' With no separator, -1 + 1 = 0, so the whole string is returned as the name.
        Return strFile.Substring(strFile.LastIndexOfAny(mSEPARATOR) + 1)
    End Function

    Public Function pGetFileName2NoExtendNet(strFile As String) As String
        ' Only the last extension is removed: "C:\a\b.tar.gz" gives "b.tar".
        Return IO.Path.GetFileNameWithoutExtension(pGetFilePathName2FileNameNet(strFile))
    End Function

    ''' <summary>拡張子("." なし).</summary>
    Public Function pGetFileName2ExtendName(strFile As String) As String
        ' For "b.tar.gz" this gives "gz"; a name without an extension gives "".
        Return IO.Path.GetExtension(pGetFilePathName2FileNameNet(strFile)).TrimStart("."c)
    End Function

    '----------------------------------------------------------------------------
    '　機能：フォルダ内のファイル一覧.
    '　引数：strPath      - [in]  検索するフォルダ
    '　　　　rFiles       - [out] ファイル一覧
    '　　　　rSize        - [out] 合計サイズ(バイト)
    '　　　　bolSubFolder - [in]  サブフォルダも検索する
    '　　　　strExtend    - [in]  拡張子("sql" / "*.sql", カンマ区切りで複数, "" = 全て)
    '　　　　bolHidden    - [in]  隠しファイルも含める
    '　　　　bolSort      - [in]  フルパス名で並べる
    '　　　　strExclude   - [in]  除外するフォルダ(配下ごと, Nothing = なし)
    '　　　　dtmFrom      - [in]  この日時以降に更新されたもの(Date.MinValue = 全て)
    '　　　　strLike      - [in]  ファイル名に含む文字列("" = 全て)
    '　戻値：ok = 1件以上, none = 0件, failed = フォルダなし/エラー
    '----------------------------------------------------------------------------
    Public Function pGetPath2FileListNet(strPath As String, ByRef rFiles() As pinfFile, ByRef rSize As Double,
                                         bolSubFolder As Boolean, strExtend As String, bolHidden As Boolean,
                                         bolSort As Boolean, strExclude() As String, dtmFrom As Date,
                                         strLike As String) As eRetCode
        ' The outputs are reset first, so a failed call leaves an empty array and a size of 0.
        rFiles = {}
        rSize = 0
        Try
            ' Each comma-separated entry is trimmed, stripped of a leading * and ., and
            ' lowercased, and empty entries are dropped. So "sql, *.TXT,.csv," gives
            ' {"sql","txt","csv"}, and "" gives an empty list that lets every extension through.
            Dim strExt() As String = basComm.pIn2String(strExtend).Split(","c).
                Select(Function(x) x.Trim.TrimStart("*"c, "."c).ToLower).Where(Function(x) x.Length > 0).ToArray
            ' A file is kept only if every condition holds. Date.MinValue lets any file pass the
            ' date test, and "" matches every name because IndexOf("") is 0. Exclusions are
            ' case-insensitive prefixes of the file's folder path, so their subfolders are
            ' excluded too. A folder that is missing or cannot be read makes GetFiles raise, which
            ' ends in failed.
            Dim q As IEnumerable(Of IO.FileInfo) = New IO.DirectoryInfo(strPath).GetFiles("*",
                If(bolSubFolder, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)).Where(
                Function(f) (strExt.Length = 0 OrElse strExt.Contains(f.Extension.TrimStart("."c).ToLower)) AndAlso
                    (bolHidden OrElse (f.Attributes And IO.FileAttributes.Hidden) = 0) AndAlso
                    f.LastWriteTime >= dtmFrom AndAlso
                    f.Name.IndexOf(basComm.pIn2String(strLike), StringComparison.OrdinalIgnoreCase) > -1 AndAlso
                    (strExclude Is Nothing OrElse Not strExclude.Any(Function(x) f.DirectoryName.StartsWith(x, StringComparison.OrdinalIgnoreCase))))
            ' Sorting uses an ordinal, case-insensitive comparison of the full path.
            If bolSort Then q = q.OrderBy(Function(f) f.FullName, StringComparer.OrdinalIgnoreCase)
            rFiles = q.Select(Function(f) New pinfFile With {.FullName = f.FullName, .Size = f.Length}).ToArray
            ' Sizes are summed as Double to match the type of rSize.
            rSize = rFiles.Sum(Function(f) CDbl(f.Size))
            ' An empty result is none, not failed, so callers can tell "nothing matched" apart
            ' from an error.
            Return If(rFiles.Length = 0, eRetCode.none, eRetCode.ok)
        Catch ex As Exception
            Return eRetCode.failed
        End Try
    End Function

    '----------------------------------------------------------------------------
    '　機能：ファイル名に使えない文字 \ / : * ? " < > | と制御文字を置換する.
    '　引数：bolUnderBar - [in] True = "_" に置換, False = 削除
    '----------------------------------------------------------------------------
    Public Function pReplaceInvalidChar(str As String, bolUnderBar As Boolean) As String
        ' Each character is kept or mapped on its own, and Char.IsControl also catches tab, CR and
        ' LF. "a:b?c" gives "a_b_c" with bolUnderBar and "abc" without it.
        Return String.Concat(basComm.pIn2String(str).Select(Function(c) If("\/:*?""<>|".IndexOf(c) > -1 OrElse Char.IsControl(c),
                                                                   If(bolUnderBar, "_", ""), c.ToString)))
    End Function

    Public Function pReplaceInvalidCharA(str As String) As String
        Return pReplaceInvalidChar(str, True)
    End Function

    '----------------------------------------------------------------------------
    '　機能：英数字・"_"・"-"・strOK の文字以外を "_" にする(フォルダ/ファイル名用).
    '　引数：bolMultiByte - [in] True = ASCII 以外(日本語など)はそのまま残す
    '----------------------------------------------------------------------------
    Public Function pReplaceNGAscii(str As String, bolMultiByte As Boolean, strOK As String) As String
        ' A character is kept if it is an ASCII letter or digit, _ or -, any character of strOK,
        ' or, with bolMultiByte, any code at or above 128. Everything else becomes _. With strOK
        ' ".", "a b.c" gives "a_b.c".
        Return String.Concat(basComm.pIn2String(str).Select(Function(c) If((c < ChrW(128) AndAlso (Char.IsLetterOrDigit(c) OrElse "_-".IndexOf(c) > -1)) OrElse
                                                                   basComm.pIn2String(strOK).IndexOf(c) > -1 OrElse (bolMultiByte AndAlso c >= ChrW(128)), c.ToString, "_")))
    End Function

    ''' <summary>Excel のシート名に使えない文字 : \ / ? * [ ] を "_" にして 31 文字までにする.</summary>
    Public Function pReplaceSheetInvalidChar(str As String) As String
        Dim s As String = String.Concat(basComm.pIn2String(str).Select(Function(c) If(":\/?*[]".IndexOf(c) > -1, "_", c.ToString)))
        ' Left keeps at most 31 characters and returns shorter strings unchanged.
        Return Left(s, 31)
    End Function

End Module
