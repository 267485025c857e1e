' Declares the fields and native-function imports of a designer-marked partial Windows Forms
' class; there is no method body, so no control flow runs here. The timer, label, panel, button
' and menu-item fields are declared WithEvents, which lets handler methods in other parts of the
' partial class bind to their events. The rest is per-instance state: strings, flags, DataSets,
' arrays, Tinkerforge bricklet objects, AForge video objects, a ZXing result and a speech
' synthesizer. Two Shared fields are common to every Form1 instance. Four Declare statements
' expose user32 and kernel32 entry points to the class.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-generated code conventionally adds components such as timers to this container so
    ''' they are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is WithEvents, a method with a Handles clause stays bound to whatever
    ''' object the field currently holds, so assigning a new Timer here moves the handlers to it.
    ''' </summary>
    Friend WithEvents TimerGardenia As System.Windows.Forms.Timer
    Friend WithEvents TimerTelvivik As System.Windows.Forms.Timer
    Friend WithEvents Timer52 As System.Windows.Forms.Timer
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button34 As System.Windows.Forms.Button
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents Timer53 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Declared WithEvents like the controls above, so its Click handlers follow the object stored
    ''' in this field.
    ''' </summary>
    Friend WithEvents ImportaTurniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer54 As System.Windows.Forms.Timer
    Friend WithEvents Timer55 As System.Windows.Forms.Timer
    Friend WithEvents Timer56 As System.Windows.Forms.Timer
    Friend WithEvents Timer57 As System.Windows.Forms.Timer
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Button35 As System.Windows.Forms.Button
    Friend WithEvents Button36 As System.Windows.Forms.Button
    Friend WithEvents Timer58 As System.Windows.Forms.Timer
    Friend WithEvents Timer59 As System.Windows.Forms.Timer
    Friend WithEvents Button37 As System.Windows.Forms.Button

    ''' <summary>
    ''' Friend fields are readable and writable from any code in the same assembly, so renaming one
    ''' or changing its type can break callers outside this class.
    ''' </summary>
    Friend ultimoaggiornato As String
    Private orarioPrecedente As String
    Private UltimoCodicebis As String
    Private rgbnuovo As Boolean
    Private ogni10 As Boolean
    Friend SincroID As String
    Friend SincroEl As String
    Friend SincroPercorso As String
    Friend eventoGardenia As String
    Private avvisoBlue As String
    Friend valorecausale As String
    Private bluetooth As Boolean
    Friend urlGardenia As String
    Friend MacGardenia As String
    Friend pwGardenia As String
    Friend timbratore_IDGardenia As String
    Friend scuola_IDGardenia As String
    Private cèstatounerrore As Boolean
    Private giàvisto As Boolean
    Private erroretink As String
    Friend fototrovata As String
    Friend sedeinoutsalvata As String
    Friend codicezenrator As String
    Friend confermavocale As String
    Friend timbraconOpzionale As Boolean
    ''' <summary>
    ''' ReadOnly fields can be assigned only in their declaration or in a constructor of this class;
    ''' with no initializer here they remain Nothing unless a constructor sets them.
    ''' </summary>
    Private ReadOnly camDevices As AForgeDemo.CameraDevices
    ''' <summary>
    ''' Bitmap is IDisposable, and replacing the reference held here does not dispose the bitmap it
    ''' held before.
    ''' </summary>
    Private currentBitmapForDecoding As System.Drawing.Bitmap
    Private ReadOnly decodingThread As System.Threading.Thread
    Private scadab As String
    Friend NonchiudereCom As Boolean
    Friend Uscitepersonalizzate As String
    Friend Uscitepersonalizzate2 As String
    Private opztablet As Boolean
    Private dirigentiautorizzati As String
    Friend suPerson As Boolean
    Friend suPerson2 As Boolean
    ''' <summary>
    ''' A ZXing Result carries the decoded text and the result points of a barcode; the field starts
    ''' as Nothing.
    ''' </summary>
    Private currentResult As ZXing.Result
    Private ReadOnly resultRectPen As System.Drawing.Pen
    Private ultimobadgek As String
    Friend codiceEuid As String
    Friend oskProcess As System.Diagnostics.Process
    Friend CodAltVariabile As Boolean
    Friend parla As Boolean
    Friend CommessealUscita As Boolean
    Friend form52testo As String
    Friend form52nome As String
    Friend form52codice As String
    ''' <summary>
    ''' Array fields start as Nothing, not as empty arrays, so taking Length before assignment
    ''' throws.
    ''' </summary>
    Friend ellencooriginale As String()
    Friend puoitimbrare As Boolean
    Private erroritinkveco As Long
    ''' <summary>
    ''' Each DataSet field starts as Nothing, so reading its Tables before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Private aggregatiset As System.Data.DataSet
    Private remoteultimo As Integer
    Private vaidicomusc As Boolean
    Private indicecboVideo As Short
    Private escludi As String
    Private ultimatimbr As String
    ''' <summary>
    ''' SpeechSynthesizer comes from System.Speech, runs on Windows only and is IDisposable.
    ''' </summary>
    Private speaker As System.Speech.Synthesis.SpeechSynthesizer
    Private frasidadire As String()
    Private elencoscadenze As String
    ''' <summary>
    ''' Only this string has an initializer; elencoscadenze starts as Nothing, which the &amp;
    ''' operator treats as empty but which throws on member calls such as Length.
    ''' </summary>
    Private elencoscadenze2 As String = ""
    Friend remoto As String
    Friend remotohouse As String
    Friend remotoreceiver As String
    ''' <summary>
    ''' Short holds values from -32768 to 32767; assigning a larger Integer raises OverflowException
    ''' unless integer overflow checks are disabled.
    ''' </summary>
    Friend remotomin As Short
    Friend remotomax As Short
    Friend stringadiconnessione As String
    Friend ospite As Boolean
    Friend CamScelta As String
    Friend elencoCam As String()
    Private scadenzaAbb As String
    ''' <summary>
    ''' A Color field defaults to Color.Empty, which is not the same value as Color.Black.
    ''' </summary>
    Private coloresfondo As System.Drawing.Color
    Friend CC As String
    Friend QRcode As Boolean
    Friend QRescludi As String
    Friend backupAuto As String
    Private ris9999 As Boolean
    Friend OggettoAlert As String
    Friend denominAlert As String
    Friend VersioneGiusta As Boolean
    Friend mailAlert As String
    Friend commessiamo As Boolean
    Friend ConsentitiSempre As String
    Friend serverAlert As String
    Friend autenticAlert As Boolean
    Friend usernameAlert As String
    Friend passwordAlert As String
    Private caratterelista As Integer
    Private caratterecommesse As Integer
    Friend portaAlert As Short
    Friend sslAlert As Boolean
    Friend destinAlert As String
    Friend UploadFoto As Boolean
    Friend CategoriaAnteposta As Boolean
    Friend Multiday As Boolean
    Friend diresion As String
    Friend CommessaCodAlt As Boolean
    Friend attendi As Boolean
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue.
    ''' </summary>
    Friend oradesso As Date
    Private listatotinout As String
    Private uscitabloccataa As Boolean
    Private blocchiSet As System.Data.DataSet
    Private BlocchiOk As Boolean
    Private ConsentitiSet As System.Data.DataSet
    Private ConsentitiOk As Boolean
    Private alertSet As System.Data.DataSet
    Private alertPresentiSet As System.Data.DataSet
    Private TurniSet As System.Data.DataSet
    Private AlertOk As Boolean
    Private AlertPresentiOk As Boolean
    Private AlertEmailOk As Boolean
    Friend pwProPiu As String
    Private avvisonline As String
    Private erroreDiLettura As Integer
    Private erroreEnumerate As Integer
    Private elencoErrori As String
    Friend salvaimpronta As Boolean
    Private UltimoCodice As String
    ''' <summary>
    ''' Byte limits the value to the range 0 to 255.
    ''' </summary>
    Private currentTagType As Byte
    Friend HOST As String
    Friend PORT As Integer
    Friend UIDMaster As String
    Friend UIDMaster2 As String
    Friend UIDLCD As String
    Friend UIDNFC As String
    Friend UIDNFC2 As String
    Friend UIDNFCnew As String
    Friend UIDNFCnew2 As String
    Friend UIDMotionv21 As String
    Friend UIDMotionv22 As String
    Friend UIDBUZ As String
    Friend UIDRELE As String
    Friend UIDRELE2 As String
    Friend UIDSSR As String
    Friend UIDRgb As String
    Friend UIDRgb2 As String
    Friend UIDRgb3 As String
    Friend UIDRgb4 As String
    Friend UIDRem As String
    Friend releindustriale As Boolean
    ''' <summary>
    ''' The V1 and V2 RGB LED bricklets are distinct Tinkerforge classes with separate APIs, so each
    ''' of the four positions has one field of each type.
    ''' </summary>
    Friend rgb As Tinkerforge.BrickletRGBLED
    Friend rgb2 As Tinkerforge.BrickletRGBLED
    Friend rgb3 As Tinkerforge.BrickletRGBLED
    Friend rgb4 As Tinkerforge.BrickletRGBLED
    Friend rgbV2 As Tinkerforge.BrickletRGBLEDV2
    Friend rgb2V2 As Tinkerforge.BrickletRGBLEDV2
    Friend rgb3V2 As Tinkerforge.BrickletRGBLEDV2
    Friend rgb4V2 As Tinkerforge.BrickletRGBLEDV2
    ''' <summary>
    ''' Both motion fields use the V2 motion detector bricklet class.
    ''' </summary>
    Friend motion1 As Tinkerforge.BrickletMotionDetectorV2
    Friend motion2 As Tinkerforge.BrickletMotionDetectorV2
    Friend ledsempreacceso As Boolean
    Friend reletink As String
    Friend monitoor As String
    ''' <summary>
    ''' VideoCaptureDevice streams frames from one DirectShow device, and a FilterInfoCollection
    ''' lists DirectShow filters of one category, such as video input devices.
    ''' </summary>
    Private VideoCaptureSource As AForge.Video.DirectShow.VideoCaptureDevice
    Private VideoDevices As AForge.Video.DirectShow.FilterInfoCollection
    Friend GestioneLimiteIngressi As Boolean
    Friend GestioneLimiteIngressiBlocco As Boolean
    Private okag As Boolean
    Private okag2 As Boolean
    Private ultimoPresenti As String
    Private questaSi As Boolean
    Friend NotaCommessa As String
    Friend solocodice As Boolean
    Friend elencocompleto As Boolean
    Private elencocompleto2 As String
    Friend timbrachiu As Boolean
    Friend usernome As String
    Friend FinPri As String
    Friend Smartcard As String
    Friend AggiuntaSmart As String
    Friend tipoAgg As Short
    Friend VersioneProgramma As String
    Friend contro As Boolean
    Friend separatoree As String
    Friend contimbratura As Boolean
    Friend ImprontaOK As Boolean
    Private oravilla As Date
    Friend opzioneX As String
    Private oggiX As String
    Private MT As Boolean
    Friend AgEl As String
    Friend FingerOp1 As String
    Friend FingerOp2 As String
    Friend FingerOp3 As String
    Friend FingerOp4 As String
    Friend PortaIDT As String
    Friend PWAmmin As String
    Friend menuNascosto As String
    Friend AgOr As String
    Friend idtronics As Boolean
    Friend suElenco As Boolean
    Private chiusura As Boolean
    Friend ContaCommesse As Boolean
    Friend CommessaLunga As Boolean
    Friend CommessaTendina As Boolean
    Friend CommessaObbligatoria As Boolean
    Friend CommessaInOut As Boolean
    Friend UnoAUno As Boolean
    Private HReader As Integer
    Friend PortaRFID As String
    Private tastierino As Boolean
    Friend nienteRitardo As Boolean
    Friend primaCommessa As String
    Friend NumCaratteri As Short
    Friend TolleranzaMinuti As Short
    Friend Versione As String
    Friend Turni As Boolean
    Friend lafacciamo As Boolean
    Friend NascondiCam As Boolean
    ''' <summary>
    ''' This is the only Short field here given a starting value; the others start at 0.
    ''' </summary>
    Friend LunCodAlt As Short = 16
    Friend InOut As Boolean
    Friend InOutID As String
    Friend TimbraturaPers As Boolean
    Friend FormatoFile As String
    Private FormatoPers As String
    Private FormatoIO As String
    Private codiceDaCodFisc As String
    Private tentativi As Integer
    Private fatto As Boolean
    Private plainText As String
    Private controlla As String
    Private passPhrase As String
    Private saltValue As String
    Private hashAlgorithm As String
    Private passwordIterations As Integer
    Private initVector As String
    Private keySize As Integer
    Private testone As String
    Private oggiContr As Short
    Friend OpzioneCliente As String
    Friend maxDip As Short
    Friend maxComm As Short
    Friend prova As String
    Friend destinazione As String
    Friend PrimoPiano As String
    Friend PassUscita As String
    Friend Puscita As String
    Friend VisuPers As String
    Friend Rompi As String
    Friend UA1 As String
    Friend UA2 As String
    Friend UA3 As String
    Friend UA4 As String
    Friend UA5 As String
    Friend UA6 As String
    Private badgeletto As String
    Private Ua1g As Short
    Private Ua2g As Short
    Private Ua3g As Short
    Friend UaPausa1 As String
    Friend UaPausa2 As String
    Friend UaPausa3 As String
    Friend DsElettrico As System.Data.DataSet
    Friend OkElettro As Boolean
    Friend OkElettro2 As Boolean
    Friend ComElettro As String
    Friend LCD As String
    Friend LCDNFC As String
    Private nfcDai As Boolean
    Private statoTinker As String
    Private ultimoRefrNFC As Short
    Friend refrescia As Integer
    ''' <summary>
    ''' Because a class member named Point is found before imported types, unqualified Point inside
    ''' this class refers to this Object field, so the System.Drawing type must be written fully
    ''' qualified.
    ''' </summary>
    Private Point As Object
    Friend relecomsingolo As Boolean
    Friend temporelesingolo As Integer
    Friend portarelesingolo As String
    Friend allegatino As String
    Friend dbserver As String
    Private risul2 As String
    ''' <summary>
    ''' The two-dimensional array starts as Nothing until ReDim or an assignment gives it bounds.
    ''' </summary>
    Friend matricetelica As String(,)
    Friend numerorighetelica As Integer
    Private primocontrollotelica As Boolean
    Private mailtelica As String
    Private testotelica As String
    Private testotelica2 As String
    Private dsInOutCommesse As System.Data.DataSet
    ''' <summary>
    ''' These are mutable Public fields, not constants, so they start at 0 and hold only what is
    ''' assigned to them.
    ''' </summary>
    Public WM_SYSCOMMAND As Integer
    Public SC_MONITORPOWER As Integer
    Private localIp As String
    Friend opzioneeliminaelenco As Integer
    Friend noteaggiuntive As String
    Friend timbrasoloconbadge As Boolean
    Friend timbraturaautorizzatadabadge As Boolean
    Friend mailalertritardo As String
    Friend chiamatomovimento As Boolean
    Friend motionautorizzato As Boolean
    Friend causalecommessa As String
    Friend gestionecrediti As String
    Private ERROR_CODES As String()
    Private bDLCardType As Byte
    Friend controllocommesseapertura As String
    Friend mostrariepilogocommesse As Boolean
    Friend qtacommessaa As String
    Friend timbraturaautista As Boolean
    Friend codicetelvivik As String
    Friend maxpostoponi As Integer
    Friend iocroceverder As String
    ''' <summary>
    ''' Shared fields belong to the class rather than to an instance, so every Form1 sees the same
    ''' reference and the same flag.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    Private Shared m_InitializingDefInstance As Boolean
    Private boLoopStart As Boolean
    ''' <summary>
    ''' Fields typed Object are late bound when Option Strict is off, so member calls on them are
    ''' resolved, and can fail, only at run time.
    ''' </summary>
    Private boFunctionOn As Object
    Private boCONN As Object

    ''' <summary>
    ''' SetForegroundWindow returns nonzero when Windows brings the window forward; Windows can
    ''' refuse the request, and the call then returns zero.
    ''' </summary>
    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hwnd As IntPtr) As Integer
    ''' <summary>
    ''' The alias binds to the ANSI entry point SendMessageA, which is synchronous and returns only
    ''' after the target window procedure has handled the message.
    ''' </summary>
    Private Declare Function SendMessageMon Lib "user32.dll" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal hMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' For a 32-bit process on 64-bit Windows this turns off System32 file-system redirection for
    ''' the calling thread only, so disabling and re-enabling must happen on the same thread;
    ''' oldvalue is ByRef because the call writes the previous state into it.
    ''' </summary>
    Public Declare Function Wow64DisableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As Long) As Boolean
    ''' <summary>
    ''' Passed ByRef like its counterpart above; this call affects redirection on the calling thread
    ''' only.
    ''' </summary>
    Public Declare Function Wow64EnableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As Long) As Boolean
End Class
