Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' to są zmienne które trzymają służbowe dane programu takie jak: licencja, wersja, i dane aplikacyjne w DB_Administracja
    Public LicInfo As RALSAZALicense
    ''' <summary>
    ''' Shared, so one value serves the whole process and every Form1 instance reads and writes the
    ''' same copy. As a Short it holds only -32768 to 32767.
    ''' </summary>
    Public Shared pdm_idx As Short
    ''' <summary>
    ''' Holds DateTime.MinValue until assigned, so any comparison made before loading treats the
    ''' date as already past.
    ''' </summary>
    Public Shared Data_Waznosci_Hasla As DateTime
    ''' <summary>
    ''' Starts at 0 until assigned. It is Shared like the fields above, so opening a second Form1
    ''' does not reset it.
    ''' </summary>
    Public Shared Liczba_Stanowisk As Integer
    'pobranie danych konfiguracyjnych do struktury konf
    Public Shared konf As Konfiguracja_RALSAZA


    ''' <summary>
    ''' A Const is copied into every assembly that reads it at build time. Changing it means
    ''' rebuilding those assemblies as well as this one.
    ''' </summary>
    Public Const Reg_Proj_Update_Url As String = "https://updates.example/dane/AktualneWersje/Profile.xml"
    '  declaration of all global variables
    '**************************************
    Public opcje As opcjeEnum
    ''' <summary>
    ''' Takes only 0 to 255. With VB's default overflow checking, assigning a larger or negative
    ''' number throws OverflowException instead of wrapping.
    ''' </summary>
    Public opcjaTbc As Byte
    Public opcja_tbl As String
    ''' <summary>
    ''' Defaults to False, so the form starts in the not-saved state until code sets it.
    ''' </summary>
    Public zapisane As Boolean

    'zmienne określające które pracowniki wyszukujemy a które nie ukazują się na liście ( ComboMenuBox)
    Public cmbMupraw As ComboMenuBox
    ''' <summary>
    ''' Like cmbMupraw above, these menu objects are only declared here. They stay Nothing until
    ''' assigned, and any member call before that throws NullReferenceException.
    ''' </summary>
    Public cmbMprac As ComboMenuBox
    Public cmbMUFstat As ComboMenuBox
    Public cmbMKasa As ComboMenuBox
    Public cmbMmagazyn As ComboMenuBox
    Public cmbMGrupaUzytk As ComboMenuBox


    ' wybór rodzaju urządzeń fiskalnych
    Public opcUFrodz As Wybor_Opcji
    ' objekt obsługi bazy danych
    Public Myconn As Wspolne_RALSAZA.StructBazaSQL_NonCOM
    ''' <summary>
    ''' A separate field from Myconn. Assigning one does not set the other, so each must be set
    ''' before use.
    ''' </summary>
    Public MyConn2 As Wspolne_RALSAZA.StructBazaSQL_NonCOM
    '  obiekty tworzone na podstawie niektórych tabel
    Public NowaWersja As UpdateProgramVersion
    ''' <summary>
    ''' Declared without bounds, so each of these arrays is Nothing until ReDim or assignment.
    ''' Reading Length or an element before that throws.
    ''' </summary>
    Public TblDB() As String
    Public NaglowekTekstowStr() As String
    Public Rstr() As String
    Public MgxStr() As String
    Public BtCopyStr() As String
    Public SQLPoz() As String
    ''' <summary>
    ''' Starts at 0. Being an Integer, incrementing it past 2147483647 throws OverflowException
    ''' under default checking.
    ''' </summary>
    Public FiskalnaTicks As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuLZaznaczWszystko As ToolStripMenuItem
    Friend WithEvents mnuLOdznaczWszystko As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuLOdwrocZaznaczenie As ToolStripMenuItem
    Friend WithEvents lk_cmbMUprawnienia As LinkLabel
    Friend WithEvents lb_FiltrPrac As Label
    Friend WithEvents RPanelFill_Top_Fiskalne As FlowLayoutPanel
    Friend WithEvents lb_UF_Status As Label
    Friend WithEvents lk_UF_Status As LinkLabel
    Friend WithEvents lb_UF_Rodzaj As Label
    Friend WithEvents lk_UF_Rodzaj As LinkLabel
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents ToolTip3 As ToolTip
    Friend WithEvents pic_nowaWersja As PictureBox
    Friend WithEvents lk_SQLSrc As LinkLabel
    Friend WithEvents ch_SQLSrc As CheckBox
    Friend WithEvents cmb_Pracownik2 As ComboBox
    Friend WithEvents UstawDomyslneMenuItem As ToolStripMenuItem
    Friend WithEvents bt_FiskUstawDomyslne As Button
    Friend WithEvents LPanelFill_Down2_InfoFiskalna As Panel
    Friend WithEvents tx_infoFisk As TextBox
    Friend WithEvents Timer_InfoFiskalna As Timer
    Friend WithEvents LPanelFill_Down2_NalMag As Panel
    Friend WithEvents tx_infoNalMag As TextBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MnuNalRozMagON As ToolStripMenuItem
    Friend WithEvents MnuNalRozMagOFF As ToolStripMenuItem
    Friend WithEvents lb_DefMagazyn As Label
    Friend WithEvents lk_DefMagazyn As LinkLabel
    Friend WithEvents lb_defKasa As Label
    Friend WithEvents lk_DefKasa As LinkLabel
    Friend WithEvents lk_FiltrPrac As LinkLabel
    Friend WithEvents lb_ZmianaKasy As Label
    Friend WithEvents lb_ZmianaMagazynu As Label
    Friend WithEvents lb_GrupaPrac As Label
    Friend WithEvents lk_GrupaPrac As LinkLabel
    Friend WithEvents mnu_sl_Oddzial As ToolStripMenuItem
    Friend WithEvents mnu_sl_GrupaUzytk As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
End Class
