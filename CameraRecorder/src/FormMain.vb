' Declares the state of the main window: the camera, timing-system and RS-232 push-button objects
' it listens to, the bitmaps it keeps, search, filter and scroll state, and its menu, toolbar and
' status-bar controls. Fields declared WithEvents can be wired to handlers through Handles clauses
' in this partial class. Assigning a new instance to such a field detaches the old instance's
' handlers and attaches them to the new one.
Imports System.IO.Ports
Imports System.Media
Imports System.ComponentModel
Imports Syvivex
Imports Syvivex.Fonctions
Imports Syvivex.Chronometre

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMain
   Inherits Form

#Region "Variables"
   Private _CouleurMenu As CouleurTable
   Friend Parametres As Parametres
   Friend WithEvents FichierCamera As FichierCamera
   Public Resources As Resources


   Private _Image As Bitmap
   Private _ImagePhotocellule As Bitmap
   Private _ImageTranspondeur As Bitmap
   Private _ImageSignet As Bitmap
   Private _ImageDetectionMouvement As Bitmap
   Private _Logo As Bitmap

   Friend DerniereImageRecue As Camera.ImageRecue
   Friend Recherche As FichierCamera.Recherche

   ''' <summary>
   ''' A plain Boolean starts as False until code sets it.
   ''' </summary>
   Private _ScrollEnCours As Boolean

   Friend DemandeSynchronisation As Boolean

   ''' <summary>
   ''' As a HashSet, it ignores a repeated Integer, so each value is held once, and membership
   ''' checks do not scan the whole collection.
   ''' </summary>
   Private _EnregistrementsFiltresSelection As HashSet(Of Integer)

   ''' <summary>
   ''' Stays Nothing until an array is assigned, so any read must come after that assignment.
   ''' </summary>
   Private _IndexColonnes As Integer()
#End Region 'Variables


#Region "Propriétés"
   ''' <summary>
   ''' Camera, Chronometre and BoutonPoussoir are WithEvents, so replacing one of them moves the
   ''' Handles-bound handlers to the new object.
   ''' </summary>
   Friend WithEvents Camera As Camera
   Friend WithEvents Chronometre As Syvivex.Chronometre.Systeme
   Friend WithEvents BoutonPoussoir As Controles.BoutonPoussoirRS232

   ''' <summary>
   ''' Stays Nothing until an array is assigned.
   ''' </summary>
   Private _AddressesMAC As String()

   ''' <summary>
   ''' A Const with no access modifier in a class is Private, so LARGEUR_LOGO and TAILLE_TEXTE are
   ''' visible only inside FormMain.
   ''' </summary>
   Const LARGEUR_LOGO As Integer = 200
   Const TAILLE_TEXTE As Integer = 16

   ''' <summary>
   ''' A bare file name with no directory.
   ''' </summary>
   Private Const FICHIER_MODELE_COLONNES As String = "ColumnsTemplate.xml"
#End Region 'Propriétés

#Region "Windows Form Designer generated code"
   Private components As IContainer
#End Region

   ''' <summary>
   ''' Status-bar labels come in pairs: a caption label and a companion whose name ends in Valeur.
   ''' </summary>
   Friend WithEvents tsslBoutonPoussoir As ToolStripStatusLabel
   Friend WithEvents tsslBoutonPoussoirValeur As ToolStripStatusLabel
   Friend WithEvents tsmiConnexionBoutonPoussoir As ToolStripMenuItem
   Friend WithEvents tsmiControleCamera As ToolStripMenuItem
   Friend WithEvents tssCameraSeparateur3 As ToolStripSeparator
   Friend WithEvents tsmiAfficherTempsEcouleSurImage As ToolStripMenuItem
   Friend WithEvents tsmiAfficherDateHeureSurImage As ToolStripMenuItem
   Friend WithEvents tsmiSignetExporter As ToolStripMenuItem
   Friend WithEvents cmsSignets As ContextMenuStrip
   Friend WithEvents tsmiSignetSupprimer2 As ToolStripMenuItem
   Friend WithEvents tsmiSignetExporter2 As ToolStripMenuItem
   Friend WithEvents FolderBrowserDialog As FolderBrowserDialog
   Friend WithEvents tsbEnregistrementDefilementAutomatique As ToolStripButton
   Friend WithEvents tssAffichageSeparateur2 As ToolStripSeparator
   Friend WithEvents tsmiEnregistrementDefilementAutomatique As ToolStripMenuItem
   Friend WithEvents tssSeparateur4 As ToolStripSeparator
   Friend WithEvents cmsCameraEnregistrer As ContextMenuStrip
   Friend WithEvents tsmiEnContinu As ToolStripMenuItem
   Friend WithEvents tsmiDetectionSystemeChronometrage As ToolStripMenuItem
   Friend WithEvents tsmiDetectionMouvement As ToolStripMenuItem
   Friend WithEvents tsbEnregistrer As ToolStripButton
   Friend WithEvents tsddbEnregistrer As ToolStripDropDownButton
   Friend WithEvents chkDetectionMouvement As CheckBox
   Friend WithEvents ssCamera As StatusStrip
   Friend WithEvents tsslImagesParSeconde As ToolStripStatusLabel
   Friend WithEvents tsslImagesParSecondeValeur As ToolStripStatusLabel
   Friend WithEvents tsslCompression As ToolStripStatusLabel
   Friend WithEvents tsslCompressionValeur As ToolStripStatusLabel
   Friend WithEvents tsslResolution As ToolStripStatusLabel
   Friend WithEvents tsslResolutionValeur As ToolStripStatusLabel
   Friend WithEvents tsslBandePassante As ToolStripStatusLabel
   Friend WithEvents tsslBandePassanteValeur As ToolStripStatusLabel
   Friend WithEvents tsslTailleFichier As ToolStripStatusLabel
   Friend WithEvents tsslTailleFichierValeur As ToolStripStatusLabel
   Friend WithEvents tsslImages As ToolStripStatusLabel
   Friend WithEvents tsslImagesValeur As ToolStripStatusLabel
   Friend WithEvents tsbEnregistrementAfficherDernier As ToolStripButton
   Friend WithEvents tsmiEnregistrementAfficherDernier As ToolStripMenuItem
End Class
