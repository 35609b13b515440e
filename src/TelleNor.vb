Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for dialogs such as OpenFileASN and for the
    ''' clipboard.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main()
        ' Application.Run shows this form and runs the message loop on the calling thread, so Main
        ' returns only after the form closes, which ends the application.
        System.Windows.Forms.Application.Run(New TelleNor())
    End Sub
    ''' <summary>
    ''' Visual Basic runs the field initializers below (salvar, BB, ASN, Rnombres, subirservidor,
    ''' respaldo, Porciento) right after MyBase.New and before InitializeComponent, so those values
    ''' are already set when the controls are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, when managed objects such as the
        ' component container may still be released; on the finalizer path it is False and they
        ' are left alone.
        If disposing Then
            ' components stays Nothing when the designer created no components that need the
            ' container, so the check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths and releases the window handle and child controls, so
        ' it must not sit inside the disposing branch.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class attach handlers to
    ''' these controls once InitializeComponent assigns them.
    ''' </summary>
    Friend WithEvents cbedi As System.Windows.Forms.ComboBox
    Friend WithEvents aviso As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileASN As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtprove As System.Windows.Forms.TextBox
    Friend WithEvents cbOC As System.Windows.Forms.ComboBox
    Friend WithEvents cmddetalle As System.Windows.Forms.Button
    Friend WithEvents cmdenviar As System.Windows.Forms.Button
    Friend WithEvents txtcajast As System.Windows.Forms.TextBox
    Friend WithEvents txtcompra As System.Windows.Forms.TextBox
    Friend WithEvents txtfactura As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Public contador As Integer
    ''' <summary>
    ''' The trailing backslash lets file names be appended directly, giving "&lt;startup
    ''' folder&gt;\TxtoutAG\name".
    ''' </summary>
    Public salvar As String = Application.StartupPath & "\TxtoutAG\"
    Public BB As String = Space(100)
    Public RUTA As String
    ''' <summary>
    ''' These arrays have no size until ReDim or an assignment gives them one, and until then they
    ''' are Nothing; Object elements make access late-bound.
    ''' </summary>
    Public Csku() As Object
    Public vt() As Object
    Public estilo As String
    Public OCS As String
    ''' <summary>
    ''' Numeric fields start at zero and Boolean fields start as False until code assigns them, so
    ''' reading them before a calculation gives those defaults.
    ''' </summary>
    Public cantidad_total As Integer
    Public costo_total As Double
    Public cajasnull As Boolean
    Public NoOCS As String
    Public NoOCc As String
    Public Backorder As String
    Public CostoTextendido As String
    Public localidad As String
    Public nomarch As String
    Public nomarch_c As String
    Public nomarch_d As String
    Public nomarch_z As String
    Public NomArcha As String
    Public cliente As String
    Public ASN As String = "Almacenes Lanrotra"
    ''' <summary>
    ''' Each form instance creates its own nombres_Archivos object when it is constructed.
    ''' </summary>
    Public Rnombres As New nombres_Archivos
    Public usuario As String
    Public password As String
    ''' <summary>
    ''' These string defaults are public, so other code can replace them at run time before they are
    ''' read.
    ''' </summary>
    Public subirservidor As String = "antesbackup"
    Public respaldo As String = "backup"
    ''' <summary>
    ''' Porciento is an Integer whose initial value is 5, not a fraction, so any use of it as a rate
    ''' has to scale it itself.
    ''' </summary>
    Public Porciento As Integer = 5
    Public flag_calculo As Boolean
    Friend WithEvents txtbacko As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each FpSpread control is paired with the SheetView declared after it, which holds that
    ''' control's rows and cells.
    ''' </summary>
    Friend WithEvents spread_distribucionc As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spread_distribucionc_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtcostoT As System.Windows.Forms.TextBox
    Friend WithEvents txtcantidadT As System.Windows.Forms.TextBox
    Friend WithEvents txtFtrans As System.Windows.Forms.TextBox
    Friend WithEvents txthtrans As System.Windows.Forms.TextBox
    Friend WithEvents spread_detalle As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spread_detalle_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents spread_distribucion As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spread_distribucion_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtlocalidad As System.Windows.Forms.TextBox
    Friend WithEvents txtfecha As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdpdf As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdcalcular As System.Windows.Forms.Button
    Friend WithEvents lblcliente As System.Windows.Forms.Label
    Friend WithEvents linkReportaso As System.Windows.Forms.LinkLabel


#End Region

End Class
