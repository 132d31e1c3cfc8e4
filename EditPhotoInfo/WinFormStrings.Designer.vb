Option Strict On
Option Explicit On


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class WinFormStrings

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("EditPhotoInfo.WinFormStrings", GetType(WinFormStrings).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend Shared ReadOnly Property vtxAborted() As String
        Get
            Return ResourceManager.GetString("vtxAborted", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAlbumfolder() As String
        Get
            Return ResourceManager.GetString("vtxAlbumfolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAlbumIndexFile() As String
        Get
            Return ResourceManager.GetString("vtxAlbumIndexFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAlreadyDone() As String
        Get
            Return ResourceManager.GetString("vtxAlreadyDone", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAnd() As String
        Get
            Return ResourceManager.GetString("vtxAnd", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAuthor() As String
        Get
            Return ResourceManager.GetString("vtxAuthor", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAuthorChanged() As String
        Get
            Return ResourceManager.GetString("vtxAuthorChanged", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxAux() As String
        Get
            Return ResourceManager.GetString("vtxAux", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxCopied() As String
        Get
            Return ResourceManager.GetString("vtxCopied", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxCopyOrMove() As String
        Get
            Return ResourceManager.GetString("vtxCopyOrMove", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxCopyrightChanged() As String
        Get
            Return ResourceManager.GetString("vtxCopyrightChanged", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxCorrectAllExpdates() As String
        Get
            Return ResourceManager.GetString("vtxCorrectAllExpdates", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxCorrectAllFiles() As String
        Get
            Return ResourceManager.GetString("vtxCorrectAllFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDamagedExifData() As String
        Get
            Return ResourceManager.GetString("vtxDamagedExifData", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDataChangedSaveIt() As String
        Get
            Return ResourceManager.GetString("vtxDataChangedSaveIt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDataNotSaved() As String
        Get
            Return ResourceManager.GetString("vtxDataNotSaved", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDatumAndFilename() As String
        Get
            Return ResourceManager.GetString("vtxDatumAndFilename", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDatumOnly() As String
        Get
            Return ResourceManager.GetString("vtxDatumOnly", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDeleted() As String
        Get
            Return ResourceManager.GetString("vtxDeleted", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDoesNotExist() As String
        Get
            Return ResourceManager.GetString("vtxDoesNotExist", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxDstFotoFolder() As String
        Get
            Return ResourceManager.GetString("vtxDstFotoFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxEmpty_WorkingDir() As String
        Get
            Return ResourceManager.GetString("vtxEmpty_WorkingDir", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxEmptyDateCorrrectIt() As String
        Get
            Return ResourceManager.GetString("vtxEmptyDateCorrrectIt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorLastWriteTime() As String
        Get
            Return ResourceManager.GetString("vtxErrorLastWriteTime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorMap() As String
        Get
            Return ResourceManager.GetString("vtxErrorMap", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorMapRoot() As String
        Get
            Return ResourceManager.GetString("vtxErrorMapRoot", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorNoTime() As String
        Get
            Return ResourceManager.GetString("vtxErrorNoTime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorPasteLocation() As String
        Get
            Return ResourceManager.GetString("vtxErrorPasteLocation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorSlideFile() As String
        Get
            Return ResourceManager.GetString("vtxErrorSlideFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxErrorSPanFile() As String
        Get
            Return ResourceManager.GetString("vtxErrorSPanFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxExifAdded() As String
        Get
            Return ResourceManager.GetString("vtxExifAdded", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxExpDateEntered() As String
        Get
            Return ResourceManager.GetString("vtxExpDateEntered", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxExtChanged() As String
        Get
            Return ResourceManager.GetString("vtxExtChanged", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFileExistsAlready() As String
        Get
            Return ResourceManager.GetString("vtxFileExistsAlready", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFileNameOnly() As String
        Get
            Return ResourceManager.GetString("vtxFileNameOnly", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFilter() As String
        Get
            Return ResourceManager.GetString("vtxFilter", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFotoFolder() As String
        Get
            Return ResourceManager.GetString("vtxFotoFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFotoFolderTip() As String
        Get
            Return ResourceManager.GetString("vtxFotoFolderTip", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxFrom() As String
        Get
            Return ResourceManager.GetString("vtxFrom", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxGpsAddedExt() As String
        Get
            Return ResourceManager.GetString("vtxGpsAddedExt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxGPSfolder() As String
        Get
            Return ResourceManager.GetString("vtxGPSfolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxGpsNotAdded() As String
        Get
            Return ResourceManager.GetString("vtxGpsNotAdded", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxInvalidDateCorrrectIt() As String
        Get
            Return ResourceManager.GetString("vtxInvalidDateCorrrectIt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxInvalidEntry() As String
        Get
            Return ResourceManager.GetString("vtxInvalidEntry", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxInvChars() As String
        Get
            Return ResourceManager.GetString("vtxInvChars", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxInvFormat() As String
        Get
            Return ResourceManager.GetString("vtxInvFormat", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxLastWriteDate() As String
        Get
            Return ResourceManager.GetString("vtxLastWriteDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxLink() As String
        Get
            Return ResourceManager.GetString("vtxLink", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxLowResFolder() As String
        Get
            Return ResourceManager.GetString("vtxLowResFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMissingAlbumFile() As String
        Get
            Return ResourceManager.GetString("vtxMissingAlbumFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMissingExpDate() As String
        Get
            Return ResourceManager.GetString("vtxMissingExpDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMissingJPEGfile() As String
        Get
            Return ResourceManager.GetString("vtxMissingJPEGfile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMissingPlaceholder() As String
        Get
            Return ResourceManager.GetString("vtxMissingPlaceholder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMoved() As String
        Get
            Return ResourceManager.GetString("vtxMoved", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxMovieFile() As String
        Get
            Return ResourceManager.GetString("vtxMovieFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNewDescr() As String
        Get
            Return ResourceManager.GetString("vtxNewDescr", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNewExpdate() As String
        Get
            Return ResourceManager.GetString("vtxNewExpdate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNewExpdate2() As String
        Get
            Return ResourceManager.GetString("vtxNewExpdate2", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNextPH() As String
        Get
            Return ResourceManager.GetString("vtxNextPH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoDstFile() As String
        Get
            Return ResourceManager.GetString("vtxNoDstFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoDstFolder() As String
        Get
            Return ResourceManager.GetString("vtxNoDstFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoExpDateEntered() As String
        Get
            Return ResourceManager.GetString("vtxNoExpDateEntered", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoExpDateEnteredStopped() As String
        Get
            Return ResourceManager.GetString("vtxNoExpDateEnteredStopped", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoFiles() As String
        Get
            Return ResourceManager.GetString("vtxNoFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoGPS() As String
        Get
            Return ResourceManager.GetString("vtxNoGPS", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoOneSlideFiles() As String
        Get
            Return ResourceManager.GetString("vtxNoOneSlideFiles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoSetVal() As String
        Get
            Return ResourceManager.GetString("vtxNoSetVal", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoSS3IndexFile() As String
        Get
            Return ResourceManager.GetString("vtxNoSS3IndexFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoTableId() As String
        Get
            Return ResourceManager.GetString("vtxNoTableId", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNothingToDo() As String
        Get
            Return ResourceManager.GetString("vtxNothingToDo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoTimeCorrection() As String
        Get
            Return ResourceManager.GetString("vtxNoTimeCorrection", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNoURLFile() As String
        Get
            Return ResourceManager.GetString("vtxNoURLFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNrAdsRemoved() As String
        Get
            Return ResourceManager.GetString("vtxNrAdsRemoved", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxNrRotated() As String
        Get
            Return ResourceManager.GetString("vtxNrRotated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxOneSlidePage() As String
        Get
            Return ResourceManager.GetString("vtxOneSlidePage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxOpenLogFileError() As String
        Get
            Return ResourceManager.GetString("vtxOpenLogFileError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxPanFileChanged() As String
        Get
            Return ResourceManager.GetString("vtxPanFileChanged", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxPasteExpDate() As String
        Get
            Return ResourceManager.GetString("vtxPasteExpDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxPhoto() As String
        Get
            Return ResourceManager.GetString("vtxPhoto", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxPrevPH() As String
        Get
            Return ResourceManager.GetString("vtxPrevPH", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxProcSlideMap() As String
        Get
            Return ResourceManager.GetString("vtxProcSlideMap", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxReadOnlyError() As String
        Get
            Return ResourceManager.GetString("vtxReadOnlyError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxRenameError() As String
        Get
            Return ResourceManager.GetString("vtxRenameError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxRenameOverflow() As String
        Get
            Return ResourceManager.GetString("vtxRenameOverflow", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxReplacePage() As String
        Get
            Return ResourceManager.GetString("vtxReplacePage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxRotated() As String
        Get
            Return ResourceManager.GetString("vtxRotated", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxRotateLeft() As String
        Get
            Return ResourceManager.GetString("vtxRotateLeft", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxRotateRight() As String
        Get
            Return ResourceManager.GetString("vtxRotateRight", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxSaveDefaultRecDate() As String
        Get
            Return ResourceManager.GetString("vtxSaveDefaultRecDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxSaveError() As String
        Get
            Return ResourceManager.GetString("vtxSaveError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxSaveRecDate() As String
        Get
            Return ResourceManager.GetString("vtxSaveRecDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxShowInGoogleEarth() As String
        Get
            Return ResourceManager.GetString("vtxShowInGoogleEarth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxShowInGoogleMaps() As String
        Get
            Return ResourceManager.GetString("vtxShowInGoogleMaps", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxSrcFotoFolder() As String
        Get
            Return ResourceManager.GetString("vtxSrcFotoFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxStartExifLog() As String
        Get
            Return ResourceManager.GetString("vtxStartExifLog", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxStartGpsAdding() As String
        Get
            Return ResourceManager.GetString("vtxStartGpsAdding", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxStartLinkAdding() As String
        Get
            Return ResourceManager.GetString("vtxStartLinkAdding", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxStartWPs() As String
        Get
            Return ResourceManager.GetString("vtxStartWPs", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxTextRemoved() As String
        Get
            Return ResourceManager.GetString("vtxTextRemoved", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxTitle() As String
        Get
            Return ResourceManager.GetString("vtxTitle", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxTitleAndVersion() As String
        Get
            Return ResourceManager.GetString("vtxTitleAndVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxTitleAskDateTime() As String
        Get
            Return ResourceManager.GetString("vtxTitleAskDateTime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxVersion() As String
        Get
            Return ResourceManager.GetString("vtxVersion", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWorkingMap() As String
        Get
            Return ResourceManager.GetString("vtxWorkingMap", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWorkingMapError() As String
        Get
            Return ResourceManager.GetString("vtxWorkingMapError", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWriteprops() As String
        Get
            Return ResourceManager.GetString("vtxWriteprops", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongDstFolder() As String
        Get
            Return ResourceManager.GetString("vtxWrongDstFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongDstOrSrcFolder() As String
        Get
            Return ResourceManager.GetString("vtxWrongDstOrSrcFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongExt() As String
        Get
            Return ResourceManager.GetString("vtxWrongExt", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongLowResFolder() As String
        Get
            Return ResourceManager.GetString("vtxWrongLowResFolder", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongWebpageFile() As String
        Get
            Return ResourceManager.GetString("vtxWrongWebpageFile", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property vtxWrongWebpageFolder() As String
        Get
            Return ResourceManager.GetString("vtxWrongWebpageFolder", resourceCulture)
        End Get
    End Property
End Class
