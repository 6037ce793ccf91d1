Imports DaltaDex.ASprite

''' <summary>
''' Shared state used across the forms and modules.
''' </summary>
Module Globals
    'the next few variables are 'internal', which means they are visible only within this
    'assembly (dll/exe). They could be defined in the form which creates them, but defining
    'them centrally allows the code in one form can access variables in another form without
    'requiring extra parameters - (passing values around using global code is a bad idea for
    'large projects, but fine for small ones like this)
    Friend formGPSMain As frmGPSMain
    Friend formSplash As frmSplash
    Friend formViewPoints As frmViewPoints
    Friend formSettings As frmSettings
    Friend formLayers As frmLayers
    Friend formLineSettings As frmLineSettings
    Friend formUtilities As frmUtilities
    Friend formViewSats As frmViewSats
    Friend formGPS As frmGPS
    Friend formEdit As frmEdit

    ''' <summary>
    ''' Marker sprite placed by GPSTestEvent relative to the scroll offset.
    ''' </summary>
    Public sprX As Sprite = New Sprite

    'globals for drawing bread crumbs
    Public gKeepLineWidth As Integer
    Public BreadColor As System.Drawing.Color
    Public BreadX As Integer
    Public BreadY As Integer
    Public BreadSize As Integer = 6
    Public KMtoMPH As Double
    'very important variable to prevent crash - used in DoStep to avoid appending to image names
    'if Stepping takes place in the zigzag mode
    Public gLatLongEntry As Integer
    Public gDMSReturn As String
    Public StepRow As Integer
    Public StepCol As Integer
    Public gNavAzimuth As Double
    Public FlashOverride As Boolean = False

    Public VGA As Boolean = False

    'global variable that turns on localized quad search and snap a quad into the overview
    'when it is not on screen
    Public bLQS As Boolean = False

    Public OverviewBGColor As Drawing.Color
    ''' <summary>
    ''' Counts consecutive failed quad loads in GPSTestEvent. It is reset on a successful load or
    ''' after a scale change.
    ''' </summary>
    Public QuadExistsCount As Integer = 0

    '****************************************NEW SATVIEW VARIABLES*****************************************************
    Public gShowQuad As String
    ''' <summary>
    ''' Opened by OpenGPSTestFile and read by NextGPSPoint. It must be open before GPSTestEvent
    ''' runs.
    ''' </summary>
    Public srGPSTest As System.IO.StreamReader
    Public fsGPSTest As System.IO.FileStream

    Public GridRepaint As Integer
    Public GPSTimerRefresh As Double

    Public gTag As String = String.Empty

    'update - Pocket WebMap
    Public gUserAutoLoad As Boolean = True
    'update - Pocket QuadCal
    Public gConnecting As Boolean = False
    Public IsChanging As Boolean = False

    'global variables for Application
    Public Const cbMax As Integer = 255 'max long file name accepted by API calls
    ''' <summary>
    ''' Defaults.txt and Codes.txt are read from this folder.
    ''' </summary>
    Public MyPath As String	'directory where Windows.Exe resides
    Public ScrollAmount As Integer
    Public UserDeviceName As String 'set in HHEdit from Start|Settings|System
    'THe program is stored here and runs here.
    Public GlobalPassword As String
    Public QuadPath As String 'loaded from Defaults.txt - quads saved here (*.PCQ)

    'variables passed around concerning image
    Public ImageW As Integer 'width of image in pixels
    Public ImageH As Integer 'height of image in pixels
    Public Direction As Integer ' - 1 = +x, -1 = -x, 2 = +y, -2 = -y
    Public ImageNumber As Integer 'current image to screen (display)
    Public NWLat As Double
    Public NWLon As Double
    Public NELat As Double
    Public NELon As Double
    Public SELat As Double
    Public SELon As Double
    Public SWLat As Double
    Public SWLon As Double
    Public ImageCols As Integer 'Num Tile Cols
    Public ImageRows As Integer 'Num Tile Rows
    Public ImageIndex As Integer 'current slice displayed
    Public ImageNameClipped As String 'quad name (clipped - ab1234567x4g.png)
    ''' <summary>
    ''' Size of the visible window. The scroll offsets are clamped so this window stays inside
    ''' ImageW by ImageH.
    ''' </summary>
    Public BackgroundW As Single 'background image width in pixels
    Public BackgroundH As Single 'background image height in pixels

    Public Const SPRITE_STAR As Integer = 1

    Public JobIsOpen As Boolean 'identifies if a job is open
    Public JobFileName As String 'current Job (P0207-1.JOB)
    Public PI As Double	'3.14159265358979

    Public US_Foot As Double ' = (39.37 / 12)

    Public hCursor As Long 'cursor handle returned from the LoadCursor statement (hour glass during save).

    Public GPSOn As Boolean 'toggles GPS on screen in FRMGIS
    ''' <summary>
    ''' Reused: these hold the job coordinates after FromWGS84ToJob, then the image coordinates
    ''' after FromWGS84ToImage, then the RevCnvt result.
    ''' </summary>
    Public GPSNorth As Double 'Northing from Pocket GPS
    Public GPSEast As Double 'Easting from Pocket GPS
    Public GPSElevation As Double 'Elevation from Pocket GPS
    Public FirstFix As Boolean 'Toggle
    ''' <summary>
    ''' Cleared around each WGS84 conversion in GPSTestEvent and restored to True afterwards.
    ''' </summary>
    Public IsDDMMSS As Boolean 'identifies if Latitude and Longitude are DD.MMSSss (Northing and Easting are always decimal)
    Public GPSScreenX As Double 'X Screen position of GPS
    Public GPSScreenY As Double 'X Screen position of GPS
    Public ImageTotalWidth As Long 'Computed Image Width in screen pixels
    Public ImageTotalHeight As Long 'Computed Image Height in screen pixels
    Public GPSDelay As Boolean 'boolean to allow update of text vs timer turning on every 10 seconds
    'variables used to identify current Click position for snapping a quad to that location
    Public gCurrentRow As Integer
    Public gCurrentCol As Integer
    Public gLastButton As String
    Public gDisplayGPS As Boolean 'set to true in FRMGIS LoadImageSlice if the GPS is displayed in Pocket Quads 1.0 format

    'variables used concerning quads
    Public gGameX As Long 'upper left XSell of displayed image portion
    Public gGameY As Long 'Upper left YSell of displayed image portion
    ''' <summary>
    ''' Set from gpsindicatorrate in Defaults.txt; defaults to 10.
    ''' </summary>
    Public UserTimer As Double
    Public ImageSlicePath As String
    Public CurrentQuad As String

    Public IsScrolling As Boolean = False

    Public fxLng As Integer = 4 'decimal length used in DisplayFix - stored here so it can change

    'spc projection
    Public afxLng As Integer = 5 'decimal length for SPC coordinates
    Public dfxLng As Integer = 3 'decimal length for coordinates in feet

    'GPS globals
    Public SatAz(50) As Double
    Public SatElev(50) As Double
    Public SatID(50) As Long
    Public SatSNR(50) As Double

    Public gKeepX As Integer
    Public gKeepY As Integer


    Public gCommit As Boolean 'control variable for whether cancel

    Public gCommaLoc(10) As Integer 'used in parser in coordinate import to locate commas to find N, E, Elev, Code
    Public SkipQuadCheck As Integer = 0 'run thru quad check only every so often, since it causes lag in displaying the sats

    'keep track of Point and Line record numbers for writing records

    Public TotalPoints As Long
    Public TotalLines As Long
    Public AutoPointNum As Long
    Public AutoLineNum As Long
    Public MyExtension As String

    'variables to handle and store the layers on the map
    Public LayerVisible(9) As Boolean
    '****************************************NEW Layers Support*****************************************************
    'globals for layers
    Public gKeepN As Double
    Public gKeepE As Double
    Public gKeepZ As Double
    Public gKeepFont As String
    Public gKeepPoints As Integer
    Public gKeepWeight As Boolean
    Public gKeepItalic As Boolean
    Public gKeepUnderline As Boolean
    Public gKeepStrikeOut As Boolean
    Public gKeepTextColor As Long
    Public gKeepLineColor As Long
    Public gKeepBlue As Byte
    Public gKeepRed As Byte
    Public gKeepGreen As Byte
    Public gKeepTextBlue As Byte
    Public gKeepTextRed As Byte
    Public gKeepTextGreen As Byte
    Public gKeepText As String
    Public gKeepLayer As String
    Public gKeepFromOffsetX As Integer
    Public gKeepFromOffsetY As Integer
    Public gKeepToOffsetX As Integer
    Public gKeepToOffsetY As Integer
    Public gKeepClickN As Double
    Public gKeepClickE As Double
    Public gKeepFC As String 'feature or CAD layer
    Public gKeepAtt As String
    Public Promotion As String = vbCrLf & _
                        "Purchase a key at" & vbCrLf & _
                        "www.handango.com"

    '****************************************NEW Satellite Support*****************************************************
    'globals for satellite view
    Public ScrollStartX As Long
    Public ScrollStartY As Long
    Public Const UpperSAT As Integer = 50
    Public SatDisplayCenterX As Long
    Public SatDisplayCenterY As Long
    Public Const SPRITE_SAT1 As Integer = 1
    Public Const SPRITE_SAT2 As Integer = 2
    Public Const SPRITE_SAT3 As Integer = 3
    Public Const SPRITE_SAT4 As Integer = 4
    Public Const SPRITE_SAT5 As Integer = 5
    Public Const SPRITE_SAT6 As Integer = 6
    Public Const SPRITE_SAT7 As Integer = 7
    Public Const SPRITE_SAT8 As Integer = 8
    Public Const SPRITE_SAT9 As Integer = 9
    Public Const SPRITE_SAT10 As Integer = 10
    Public Const SPRITE_SAT11 As Integer = 11
    Public Const SPRITE_SAT12 As Integer = 12
    Public Const SPRITE_SAT13 As Integer = 13
    Public MaxSats As Integer
    Public SatFile As String
    Public GreenSats As Boolean
    Public FilePath As String 'path where data files are stored on on Pocket PC
    '****************************************NEW Stakeout Support******************************************************
    'image bounding box (slice)
    Public gSliceBottom As Integer
    Public gSliceTop As Integer
    Public gSliceLeft As Integer
    Public gSliceRight As Integer

    Public IsStaking As Boolean
    Public StakeoutN As Double
    Public StakeoutE As Double
    Public gDist As Double
    Public IsRecording As Boolean
    Public RecordNow As Boolean
    ''' <summary>
    ''' Keep the job coordinates, because GPSNorth and GPSEast are overwritten by the image
    ''' conversion.
    ''' </summary>
    Public GPSJobN As Double
    Public GPSJobE As Double

    'Import Points Layer
    Public ImportPointsLayer As Integer

    '****************************************Last Point for modQuads*************************************************
    Public gLastN As Double
    Public gLastE As Double
    '************************************Variables used in Edit Points************************************************
    'variables for KeyInMode Type
    Private Const KeyInPNum As Integer = 1
    Private Const KeyInDist As Integer = 6
    Private Const KeyInAngle As Integer = 11
    Private Const KeyInHeight As Integer = 12
    Private Const KeyInInteger As Integer = 7
    Private Const KeyInInclude As Integer = 4
    Private Const KeyInStation As Integer = 5
    Private Const KeyInDistYN As Integer = 8
    Private Const KeyInDistLR As Integer = 9
    Private Const KeyInStaStar As Integer = 10
    '************************************Settings for other locations*************************************************
    'general variables
    Public DefaultQuad As String
    'variables for broken lines
    Public TapSearch As Boolean
    'scroll direction
    Public gScrollDir As String
    Public ExportPtsFileName As String
    Public gLat As Double
    Public gLong As Double
    Public gRandomSN As Boolean
    'variables for Viewing of Points on screen
    Public TapEdit As Boolean
    Public TapDist As Boolean
    Public LineLayer As Integer
    'variables for moving the frame and their globals in DoScrollImage
    Public FrameX As Single
    Public FrameY As Single
    Public FrameMove As Boolean
    'inverse
    Public Inverse As Boolean
    Public InvFromN As Double
    Public InvFromE As Double
    Public InvToN As Double
    Public InvToE As Double
    Public InvFromWP As String
    Public InvToWP As String
    '***************************************************************************************************
    Public DrawLines As Boolean
    'public global variables for drawing lines in the quad screen
    Public LineX1 As Single
    Public LineY1 As Single
    Public LineX2 As Single
    Public LineY2 As Single
    Public LineOffX1 As Single
    Public LineOffY1 As Single
    Public LineOffX2 As Single
    Public LineOffY2 As Single
    Public UserScrollX As Single
    Public UserScrollY As Single

    Public GPSTest As Boolean

    'create my own scale that is persisted so that new Open doesn't set it to defaults
    'this is also important for the zoom arrow keys in the GPS screen - they use the
    'value of mapscale
    Public MapScale As Integer

    'test variables for momentum
    Public MomentumAz As Double
    Public MomentumPreN As Double
    Public MomentumPreE As Double
    Public gChangeD As Double
    Public gGPSStopped As Boolean
    '***************************************************************************************************

    'arrays for widths of all image sizes (must be in pixels)
    Public ImageSliceW(100) As Integer
    Public ImageSliceH(100) As Integer


End Module
