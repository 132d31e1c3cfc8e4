Imports System.IO
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '---------------------------------------------
    'Strings 
    Private Const GoogleComment As String = "<!-- Google -->"
    ''' <summary>
    ''' Plain file names with no folder part; they resolve against whatever folder they are combined
    ''' with.
    ''' </summary>
    Private Const slidePageParSS4 As String = "slidePage.js"

    ' Alnums used in albumfile generation
    Private Const txt_var_srcImg As String = "var srcImg = ["
    ''' <summary>
    ''' Opens the JavaScript array of items; txt_end_var closes it, so the opening text must keep
    ''' the '[' that '];' matches.
    ''' </summary>
    Private Const txt_var_items As String = "var items = ["
    ''' <summary>
    ''' Shared closing text for both array declarations, srcImg and items, so changing it changes
    ''' how both arrays end in the album file.
    ''' </summary>
    Private Const txt_end_var As String = "];"

    ' Hyperlinks to Google Maps
    ' http://maps.google.com/maps?q='latitude','longitude'
    Private Const txtGoogleMaps As String = "http://maps.google.com/maps?q="

    '---------------------------------------------
    'Translatable strings 
    Private Const vtxOtherFileExistsAlready As String = "File '{0}' has not been renamed, because the destination file '{1}' exists already."
    ''' <summary>
    ''' One placeholder. The quotes around {0} are part of the logged text, and the two spaces after
    ''' the arrow are kept as written.
    ''' </summary>
    Private Const txtLinkAdded As String = "Link(s) ->  '{0}'"
    Private Const txtEndExifLog As String = "================================"
    ''' <summary>
    ''' Two placeholders. Callers must pass the values for {0} and {1} in that order, or the arrow
    ''' shows the rename the wrong way round.
    ''' </summary>
    Private Const txtRenamed As String = "{0} -> {1}"
    ''' <summary>
    ''' The trailing space is part of the constant, so a value can be appended directly.
    ''' </summary>
    Private Const txtCopyright As String = "Copyright: "
    ''' <summary>
    ''' Spaces on both sides let it join two words without extra padding.
    ''' </summary>
    Private Const txtIn As String = " in "
    ''' <summary>
    ''' The patterns are full file names, not wildcards, so only files named index.htm or index.html
    ''' are listed.
    ''' </summary>
    Private Const txtAlbumIndexFilter As String = "jAlbum index file index.htm; index.html|index.htm; index.html"

    '---------------------------------------------------
    ' Tab 2 GoogleEarth
    Private Const txtGpxFilter As String = "GPS tracklog files *.gpx |*.gpx"

    '---------------------------------------------
    ' Objects
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The number of track points is kept in _NrTrackPoints instead of being read from the array.
    ''' Code that fills, grows or clears _TrackPoints has to update that count as well, or the two
    ''' drift apart.
    ''' </summary>
    Private _TrackPoints() As TrackPoint

    ' Folders
    Private _WorkingDir As String
    Private _StartupDir As String
    Private _DstFolder As String ' Main distination folder

    ''' <summary>
    ''' _Index points into _Files. After any delete, move or rename that changes _Files, _Index must
    ''' stay between 0 and the last element. When the array is empty or Nothing there is no valid
    ''' index.
    ''' </summary>
    Private _Files() As String

    ' Make picture fit in picturebox
    ''' <summary>
    ''' Declared as Single so ratios such as 4:3 keep their fraction (1.333...) instead of being
    ''' rounded to a whole number.
    ''' </summary>
    Private _AspectRatio As Single 'picture aspectratio

    ''' <summary>
    ''' Set and cleared from key events. If a key-up is missed, the flag stays set and the next
    ''' action still sees the key as held down.
    ''' </summary>
    Private _CtrlKeyDown As Boolean

    Private _AddToFileName As enuAddToFileName
End Class
