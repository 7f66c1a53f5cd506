' Loads application settings from a custom configuration section into shared fields and exposes
' them through shared read-only properties. The configuration system calls Create with the
' section's XML. That XML is parsed as name/value pairs, and each known key is read with a
' fallback default; when parsing fails or yields nothing, every default is used instead. Because
' everything lives in Shared fields, properties return their type defaults (Nothing, False or 0)
' until Create has run, and each later Create overwrites the fields it assigns and resets the
' license info. A few properties skip the section entirely and query stored setting values on
' every read.
Imports DRAVANIX.Common.BussinessRules
Imports System.Configuration
Imports System.Collections.Specialized
Imports System.Xml
Imports DRAVANIX.SystemFramework
Imports DRAVANIX.Medinfras.Common
Imports MEDINFRASLic


Namespace Global.DRAVANIX.Common
    ''' <summary>
    ''' Implementing IConfigurationSectionHandler lets the .NET configuration system create an
    ''' instance for a section in the config file and hand that section's XML to Create. Instances
    ''' keep no state of their own; all results go into Shared fields.
    ''' </summary>
    Public Class HisConfiguration
        Implements IConfigurationSectionHandler

#Region "Constants"
        ' ========================================================================================== CONSTS
        ' WEB
        Private Const WEB_ENABLEPAGECACHE As String = "DRAVANIX.Web.EnablePageCache"
        ''' <summary>
        ''' Key names looked up in the section's name/value pairs. Each string must match the key
        ''' attribute of an add element in the config file, or Create ends up with the matching
        ''' _DEFAULT value for that setting.
        ''' </summary>
        Private Const WEB_PAGECACHEEXPIRESINSECONDS As String = "DRAVANIX.Web.PageCacheExpiresInSeconds"
        Private Const WEB_ENABLESSL As String = "DRAVANIX.Web.EnableSsl"

        ' WEB.SETTINGVARIABLE
        'Markup
        Private Const WEB_SETTINGVARIABLE_KDMARKUPPELAYANANTUNAI As String = "DRAVANIX.Web.SetVar.KdMarkupPelayananTunai"
        ''' <summary>
        ''' Key for the markup code used for debt-paid services; its fallback is the matching
        ''' _DEFAULT constant in the Defaults region.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_KDMARKUPPELAYANANHUTANG As String = "DRAVANIX.Web.SetVar.KdMarkupPelayananHutang"

        'Jenis Pasien
        Private Const WEB_SETTINGVARIABLE_STBAYARPELUNASAN As String = "DRAVANIX.Web.SetVar.StBayarPelunasan"
        ''' <summary>
        ''' Payment-status keys. Their defaults are two-digit strings, so leading zeros are kept
        ''' exactly as written.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_STBAYARPP As String = "DRAVANIX.Web.SetVar.StBayarPP"
        Private Const WEB_SETTINGVARIABLE_STBAYARPI As String = "DRAVANIX.Web.SetVar.StBayarPI"

        'Fonts
        Private Const WEB_SETTINGVARIABLE_FONTSIZE As String = "DRAVANIX.Web.SetVar.FontSize"
        ''' <summary>
        ''' Font settings are read as strings, including the size, so any conversion to a number
        ''' happens wherever they are used.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_FONTNAME As String = "DRAVANIX.Web.SetVar.FontName"

        'Url Laboratorium
        Private Const WEB_SETTINGVARIABLE_CETAKKWITANSIOTOMATIS As String = "DRAVANIX.Web.SetVar.CetakKwitansiOtomatis"
        ''' <summary>
        ''' Lab URL key; its default is a relative page path rather than an absolute URL.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_URLLABMD As String = "DRAVANIX.Web.SetVar.UrlLabMD"

        'PPN
        Private Const WEB_SETTINGVARIABLE_PPN As String = "DRAVANIX.Web.SetVar.PPn"

        ' DATAACCESS
        Private Const DATAACCESS_CONNECTIONSTRING As String = "DRAVANIX.DataAccess.ConnectionString"
        Private Const DATAACCESS_CONFIGURATION_CONNECTIONSTRING As String = "DRAVANIX.DataAccess.ConnectionString"
        ''' <summary>
        ''' Branch code key. Its default is given in the Defaults region and is applied in both
        ''' branches of Create.
        ''' </summary>
        Private Const KODE_CABANG As String = "DRAVANIX.Web.KodeCabang"
        ''' <summary>
        ''' Application id key. Create reads it into fieldAppId, with RJ_ as the fallback.
        ''' </summary>
        Private Const APP_ID As String = "DRAVANIX.Web.AppId"

        ' WEB
        Private Const REPORTS_FOLDER As String = "DRAVANIX.Web.ReportsFolder"
        Private Const CUSTOM_REPORTS_FOLDER As String = "DRAVANIX.Web.CustomReportsFolder"
        ''' <summary>
        ''' Physical (file system) reports folder, kept apart from the two URL-style report folders
        ''' above.
        ''' </summary>
        Private Const PHYSICAL_REPORTS_FOLDER As String = "DRAVANIX.Web.PhysicalReportsFolder"

        ' REPORTS
        Private Const HASIL_LAB_REPORTS_FOLDER As String = "DRAVANIX.Reports.FolderHasilLab"

        Private Const URL_LABRI As String = "DRAVANIX.Web.SetVar.UrlLabRI"

        'Application Url
        Private Const APPLICATION_URL As String = "DRAVANIX.Web.ApplicationURL"
        ''' <summary>
        ''' Fallback for the application URL when the key or the whole section is absent.
        ''' </summary>
        Private Const APPLICATION_URL_DEFAULT As String = ""

        ' MODULE APPL
        Private Const MODULE_APPL As String = "DRAVANIX.Web.ModuleAppl"
        ''' <summary>
        ''' Two module path keys, read into fieldModuleAppl and fieldModuleApplCl with separate
        ''' defaults.
        ''' </summary>
        Private Const MODULE_APPLCL As String = "DRAVANIX.Web.ModuleApplCl"

        ' WEB.SETTINGVARIABLE
        Private Const WEB_SETTINGVARIABLE_BATASSEARCHRESULT As String = "DRAVANIX.Web.SetVar.BatasSearchResult"
        Private Const WEB_SETTINGVARIABLE_KODEKSUPPNONHARGA As String = "DRAVANIX.Web.SetVar.KodeKSuppNonHarga"
        Private Const WEB_SETTINGVARIABLE_KDGROUPITEMUANGRKOMULATIF As String = "DRAVANIX.Web.SetVar.KdGroupItemUangRKomulatif"
        Private Const WEB_SETTINGVARIABLE_PEMBAGIUANGRKOMULATIF As String = "DRAVANIX.Web.SetVar.PembagiUangRKomulatif"
        Private Const WEB_SETTINGVARIABLE_KODETENDER As String = "DRAVANIX.Web.SetVar.KodeTender"
        Private Const WEB_SETTINGVARIABLE_AUTOMATICPRICEINCREASE As String = "DRAVANIX.Web.SetVar.AutomaticPriceIncrease"
        Private Const WEB_SETTINGVARIABLE_KODEGUDANGROPDINAMIS As String = "DRAVANIX.Web.SetVar.KdGudangROPDinamis"
        Private Const WEB_SETTINGVARIABLE_KODELOKASIROPDINAMIS As String = "DRAVANIX.Web.SetVar.KdLokasiROPDinamis"
        Private Const WEB_SETTINGVARIABLE_KDSUPPLIERMATRIKSITEM As String = "DRAVANIX.Web.SetVar.KdSupplierMatriksItem"
        Private Const WEB_SETTINGVARIABLE_AUTOMATICUPDATEPBF As String = "DRAVANIX.Web.SetVar.AutomaticUpdatePBF"
#End Region

#Region "Fields"
        ' ========================================================================================== FIELDS
        ' DATAACCESS
        Private Shared fieldConnectionString As String
        ''' <summary>
        ''' Shared across the whole application domain. Create is the only code in this class that
        ''' writes it.
        ''' </summary>
        Private Shared fieldConfigurationConnectionString As String

        ' PageCache
        Private Shared fieldPageCacheExpiresInSeconds As Integer
        ''' <summary>
        ''' Page-cache switch and expiry, filled from the section by Create and read through
        ''' EnablePageCache and PageCacheExpiresInSeconds.
        ''' </summary>
        Private Shared fieldEnablePageCache As Boolean
        Private Shared fieldEnableSsl As Boolean

        'WEB
        Private Shared fieldKodeCabang As String
        ''' <summary>
        ''' Folder values hold exactly the text the section supplies. Nothing here checks them or
        ''' adds or strips slashes.
        ''' </summary>
        Private Shared fieldReportsFolder As String
        Private Shared fieldCustomReportsFolder As String
        Private Shared fieldPhysicalReportsFolder As String
        Private Shared fieldAppId As String

        ''' <summary>
        ''' Module path fields, written only by Create.
        ''' </summary>
        Private Shared fieldModuleAppl As String
        Private Shared fieldModuleApplCl As String

        Private Shared fieldSetVarReportsAppl As String
        Private Shared fieldUrlLabRi As String

        ''' <summary>
        ''' Application URL, copied from the section or from its fallback constant.
        ''' </summary>
        Private Shared fieldApplicationUrl As String

        ''' <summary>
        ''' Font fields stay strings, matching the string defaults Create assigns.
        ''' </summary>
        Private Shared fieldSetVarFontSize As String
        Private Shared fieldSetVarFontName As String

        ''' <summary>
        ''' Boolean switch, so Create assigns it from a Boolean default.
        ''' </summary>
        Private Shared fieldSetVarCetakKwitansiOtomatis As Boolean
        Private Shared fieldSetVarUrlLabMD As String

        Private Shared fieldSetVarStBayarPelunasan As String
        Private Shared fieldSetVarStBayarPP As String
        Private Shared fieldSetVarStBayarPI As String

        ''' <summary>
        ''' Integer field, filled by Create from an Integer default of 10 when no value is supplied.
        ''' </summary>
        Private Shared fieldSetVarPPn As Integer

        'License
        Private Shared fieldLicenseInfo As LicenseInfo

        'SetVar
        Private Shared fieldSetVarAutomaticPriceIncrease As Boolean
        Private Shared fieldSetVarAutomaticUpdatePBF As Boolean

        Private Shared fieldSetVarKdGudangBbs As String
        Private Shared fieldSetVarKdLokasiBbs As String
        Private Shared fieldSetVarKdGudangFm As String
        Private Shared fieldSetVarKdLokasiFm As String
        Private Shared fieldSetVarKdGudangRi As String
        Private Shared fieldSetVarKodeKSuppNonHarga As Double
        Private Shared fieldSetVarKdLokasiRi As String
        Private Shared fieldSetVarKdGudangRj As String
        Private Shared fieldSetVarKdLokasiRj As String

        Private Shared fieldSetVarKdLayanFarmasi As String
        Private Shared fieldSetVarKdLayanFarmasiRIResep As String
        Private Shared fieldSetVarKdLayanFarmasiRetur As String
        Private Shared fieldSetVarKdLayanFarmasiRDRetur As String
        Private Shared fieldSetVarKdLayanFarmasiRIRetur As String
        ''' <summary>
        ''' Like fieldSetVarKdpmedisFarmasi, written by its property getter on each read instead of
        ''' by Create.
        ''' </summary>
        Private Shared fieldSetVarKdJmBayarPerusahaan As String

        Private Shared fieldSetVarKdMarkupPelayananTunai As String
        Private Shared fieldSetVarKdMarkupPelayananHutang As String

        Private Shared fieldSetVarKdDokterFarmasi As String
        ''' <summary>
        ''' Not set by Create. Its property getter writes it on every read, so it only holds the
        ''' result of the most recent lookup.
        ''' </summary>
        Private Shared fieldSetVarKdpmedisFarmasi As String
        Private Shared fieldSetVarKdPoliFarmasi As String
        Private Shared fieldSetVarKdRuangLayanFarmasi As String
        Private Shared fieldSetVarMarkUp As Integer
        Private Shared fieldSetVarMarkUpBbs As Integer
        Private Shared fieldSetVarMarkUpRI As Integer
        Private Shared fieldSetVarMasukPembayaranRI As Boolean
        Private Shared fieldSetVarPPh As Double
        Private Shared fieldSetVarPPnPenjualan As Integer
        Private Shared fieldSetVarMarkUpR As Integer
        Private Shared fieldSetVarMarkUpObatBbs As Integer
        Private Shared fieldSetVarMarkUpODC As Integer
        Private Shared fieldSetVarTpTransPlafon As String
        Private Shared fieldSetVarKdInstEmployee As String
        Private Shared fieldSetVarKdLayanFarmasiTambahan As String
        Private Shared fieldSetVarFldJenisPasienResep As String
        Private Shared fieldSetVarFldJenisPenjualan As String
        Private Shared fieldSetVarUbahHistory As Boolean
        Private Shared fieldSetVarPemesanGudang As String
        Private Shared fieldSetVarKodeTender As String

        Private Shared fieldSetVarJenisPenjualanRJ As String
        Private Shared fieldSetVarJenisPenjualanRI As String
        Private Shared fieldSetVarJenisPenjualanRD As String
        Private Shared fieldSetVarJenisPenjualanBebas As String
        Private Shared fieldSetVarJenisPenjualanObatBebas As String
        Private Shared fieldSetVarTipeDistribusiRODPermintaan As String
#End Region

#Region "Defaults"
        ' ========================================================================================== DEFAULT VALUES
        Private Const WEB_ENABLEPAGECACHE_DEFAULT As Boolean = True
        ''' <summary>
        ''' 3600 seconds, which is one hour of page caching when the section gives no expiry.
        ''' </summary>
        Private Const WEB_PAGECACHEEXPIRESINSECONDS_DEFAULT As Integer = 3600

        ''' <summary>
        ''' Fallback data-access connection string. It differs from the configuration connection
        ''' fallback in the Defaults region only in the database it names.
        ''' </summary>
        Private Const DATAACCESS_CONNECTIONSTRING_DEFAULT As String = "server=localhost; User ID=sa;database=HIS"
        Private Const WEB_ENABLESSL_DEFAULT As Boolean = False
        Private Const REPORTS_FOLDER_DEFAULT As String = "/MedinfrasReports/ASP/"
        Private Const CUSTOM_REPORTS_FOLDER_DEFAULT As String = "/MedinfrasReports/ASP/"
        ''' <summary>
        ''' An absolute local drive path. A host without that drive needs the key set in the
        ''' section.
        ''' </summary>
        Private Const PHYSICAL_REPORTS_FOLDER_DEFAULT As String = "D:/Reports/"
        ''' <summary>
        ''' Fallback application id used when the section has no AppId key.
        ''' </summary>
        Private Const APP_ID_DEFAULT As String = "RJ_"
        Private Const MODULE_APPL_DEFAULT As String = "/systemsetup/"
        ''' <summary>
        ''' The two module path defaults point at different folders, so each key falls back
        ''' independently.
        ''' </summary>
        Private Const MODULE_APPLCL_DEFAULT As String = "/MedinfrasReportsv1.1/rj_/"

        'SETTINGVARIABLE
        'Fonts
        Private Const WEB_SETTINGVARIABLE_FONTSIZE_DEFAULT As String = "10"
        Private Const WEB_SETTINGVARIABLE_FONTNAME_DEFAULT As String = "Arial"

        'Url Laboratorium
        Private Const WEB_SETTINGVARIABLE_CETAKKWITANSIOTOMATIS_DEFAULT As Boolean = False
        ''' <summary>
        ''' Relative page paths used as lab URL fallbacks, one for each cashier flow.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_URLLABMD_DEFAULT As String = "RawatJalanKasir/Transaksi.htm"

        Private Const URL_LABRI_DEFAULT As String = "Secure/Transaksi/RawatInapKasir/Transaksi.htm"

        'Jenis Pasien
        Private Const WEB_SETTINGVARIABLE_STBAYARPELUNASAN_DEFAULT As String = "01"
        ''' <summary>
        ''' Status codes kept as strings, so values such as 03 and 04 keep their leading zero.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_STBAYARPP_DEFAULT As String = "03"
        Private Const WEB_SETTINGVARIABLE_STBAYARPI_DEFAULT As String = "04"

        'PPN
        Private Const WEB_SETTINGVARIABLE_PPN_DEFAULT As Integer = 10

        'Markup
        Private Const WEB_SETTINGVARIABLE_KDMARKUPPELAYANANTUNAI_DEFAULT As String = "M007"
        ''' <summary>
        ''' Both markup code defaults are plain code strings passed through unchanged.
        ''' </summary>
        Private Const WEB_SETTINGVARIABLE_KDMARKUPPELAYANANHUTANG_DEFAULT As String = "M008"

        Private Const DATAACCESS_CONFIGURATION_CONNECTIONSTRING_DEFAULT As String = "server=localhost; User ID=sa;database=RSV2"
        Private Const KODE_CABANG_DEFAULT As String = ""
        ' REPORTS Folder
        Private Const HASIL_LAB_REPORTS_FOLDER_DEFAULT As String = "/Reports/Medinfras/"
        ''' <summary>
        ''' Although it sits among the defaults, this is a mutable shared field. Create fills it
        ''' from the lab results reports folder key or its default.
        ''' </summary>
        Private Shared fieldHasilLabReportsFolder As String

#End Region

#Region "Methods"
        ''' <summary>
        ''' Called by the configuration system when the section is first needed. The parent and
        ''' configContext arguments are passed through unchanged to the standard name/value handler,
        ''' and the results are stored in shared fields for the properties to read.
        ''' </summary>
        Public Function Create(ByVal parent As Object, ByVal configContext As Object, ByVal input As XmlNode) As Object Implements IConfigurationSectionHandler.Create
            Dim config As NameValueCollection = Nothing
            ' Any parse failure is swallowed here and leaves config as Nothing, which selects the
            ' all-defaults branch below. A malformed section therefore does not stop the
            ' application, and the failure is not reported anywhere.
            Try
                Dim handler As NameValueSectionHandler = New NameValueSectionHandler()

                ' NameValueSectionHandler turns the section's add elements into a
                ' NameValueCollection keyed by each element's key attribute.
                config = DirectCast(handler.Create(parent, configContext, input), NameValueCollection)
            Catch
            End Try

            ' This branch and the Else branch each assign the same 25 fields. A new setting has to
            ' be added to both branches, or it stays at its type default in one of the two cases.
            If config Is Nothing Then
                fieldConnectionString = DATAACCESS_CONNECTIONSTRING_DEFAULT
                fieldConfigurationConnectionString = DATAACCESS_CONFIGURATION_CONNECTIONSTRING_DEFAULT
                fieldPageCacheExpiresInSeconds = WEB_PAGECACHEEXPIRESINSECONDS_DEFAULT
                fieldEnablePageCache = WEB_ENABLEPAGECACHE_DEFAULT
                fieldEnableSsl = WEB_ENABLESSL_DEFAULT
                fieldKodeCabang = KODE_CABANG_DEFAULT
                fieldReportsFolder = REPORTS_FOLDER_DEFAULT
                fieldCustomReportsFolder = CUSTOM_REPORTS_FOLDER_DEFAULT
                fieldPhysicalReportsFolder = PHYSICAL_REPORTS_FOLDER_DEFAULT

                fieldAppId = APP_ID_DEFAULT

                fieldModuleAppl = MODULE_APPL_DEFAULT
                fieldModuleApplCl = MODULE_APPLCL_DEFAULT

                fieldSetVarStBayarPelunasan = WEB_SETTINGVARIABLE_STBAYARPELUNASAN_DEFAULT
                fieldSetVarStBayarPP = WEB_SETTINGVARIABLE_STBAYARPP_DEFAULT
                fieldSetVarStBayarPI = WEB_SETTINGVARIABLE_STBAYARPI_DEFAULT

                fieldSetVarFontSize = WEB_SETTINGVARIABLE_FONTSIZE_DEFAULT
                fieldSetVarFontName = WEB_SETTINGVARIABLE_FONTNAME_DEFAULT

                fieldSetVarCetakKwitansiOtomatis = WEB_SETTINGVARIABLE_CETAKKWITANSIOTOMATIS_DEFAULT
                fieldSetVarUrlLabMD = WEB_SETTINGVARIABLE_URLLABMD_DEFAULT

                fieldSetVarPPn = WEB_SETTINGVARIABLE_PPN_DEFAULT

                fieldUrlLabRi = URL_LABRI_DEFAULT

                fieldSetVarKdMarkupPelayananTunai = WEB_SETTINGVARIABLE_KDMARKUPPELAYANANTUNAI_DEFAULT
                fieldSetVarKdMarkupPelayananHutang = WEB_SETTINGVARIABLE_KDMARKUPPELAYANANHUTANG_DEFAULT
                ' REPORTS Folder
                fieldHasilLabReportsFolder = HASIL_LAB_REPORTS_FOLDER_DEFAULT
                ' An empty-string default, so ApplicationURL is never Nothing after Create has
                ' run.
                fieldApplicationUrl = APPLICATION_URL_DEFAULT
            Else
                ' Each ReadSetting call is given the config collection, the key and the same
                ' default constant used in the branch above, so a missing key and a missing
                ' section are meant to lead to the same value.
                fieldConnectionString = ApplicationConfiguration.ReadSetting(config, DATAACCESS_CONNECTIONSTRING, DATAACCESS_CONNECTIONSTRING_DEFAULT)
                fieldConfigurationConnectionString = ApplicationConfiguration.ReadSetting(config, DATAACCESS_CONNECTIONSTRING, DATAACCESS_CONFIGURATION_CONNECTIONSTRING_DEFAULT)
                ' Here the default is an Integer and on the next two lines a Boolean, matching the
                ' type of the field being assigned.
                fieldPageCacheExpiresInSeconds = ApplicationConfiguration.ReadSetting(config, WEB_PAGECACHEEXPIRESINSECONDS, WEB_PAGECACHEEXPIRESINSECONDS_DEFAULT)
                fieldEnablePageCache = ApplicationConfiguration.ReadSetting(config, WEB_ENABLEPAGECACHE, WEB_ENABLEPAGECACHE_DEFAULT)
                fieldEnableSsl = ApplicationConfiguration.ReadSetting(config, WEB_ENABLESSL, WEB_ENABLESSL_DEFAULT)
                fieldKodeCabang = ApplicationConfiguration.ReadSetting(config, KODE_CABANG, KODE_CABANG_DEFAULT)
                fieldReportsFolder = ApplicationConfiguration.ReadSetting(config, REPORTS_FOLDER, REPORTS_FOLDER_DEFAULT)
                fieldCustomReportsFolder = ApplicationConfiguration.ReadSetting(config, CUSTOM_REPORTS_FOLDER, CUSTOM_REPORTS_FOLDER_DEFAULT)
                fieldPhysicalReportsFolder = ApplicationConfiguration.ReadSetting(config, PHYSICAL_REPORTS_FOLDER, PHYSICAL_REPORTS_FOLDER_DEFAULT)
                fieldAppId = ApplicationConfiguration.ReadSetting(config, APP_ID, APP_ID_DEFAULT)

                fieldModuleAppl = ApplicationConfiguration.ReadSetting(config, MODULE_APPL, MODULE_APPL_DEFAULT)
                fieldModuleApplCl = ApplicationConfiguration.ReadSetting(config, MODULE_APPLCL, MODULE_APPLCL_DEFAULT)

                fieldSetVarStBayarPelunasan = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_STBAYARPELUNASAN, WEB_SETTINGVARIABLE_STBAYARPELUNASAN_DEFAULT)
                fieldSetVarStBayarPP = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_STBAYARPP, WEB_SETTINGVARIABLE_STBAYARPP_DEFAULT)
                fieldSetVarStBayarPI = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_STBAYARPI, WEB_SETTINGVARIABLE_STBAYARPI_DEFAULT)

                fieldSetVarFontSize = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_FONTSIZE, WEB_SETTINGVARIABLE_FONTSIZE_DEFAULT)
                fieldSetVarFontName = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_FONTNAME, WEB_SETTINGVARIABLE_FONTNAME_DEFAULT)

                fieldSetVarCetakKwitansiOtomatis = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_CETAKKWITANSIOTOMATIS, WEB_SETTINGVARIABLE_CETAKKWITANSIOTOMATIS_DEFAULT)
                fieldSetVarUrlLabMD = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_URLLABMD, WEB_SETTINGVARIABLE_URLLABMD_DEFAULT)

                fieldUrlLabRi = ApplicationConfiguration.ReadSetting(config, URL_LABRI, URL_LABRI_DEFAULT)

                fieldSetVarPPn = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_PPN, WEB_SETTINGVARIABLE_PPN_DEFAULT)

                fieldSetVarKdMarkupPelayananTunai = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_KDMARKUPPELAYANANTUNAI, WEB_SETTINGVARIABLE_KDMARKUPPELAYANANTUNAI_DEFAULT)
                fieldSetVarKdMarkupPelayananHutang = ApplicationConfiguration.ReadSetting(config, WEB_SETTINGVARIABLE_KDMARKUPPELAYANANHUTANG, WEB_SETTINGVARIABLE_KDMARKUPPELAYANANHUTANG_DEFAULT)

                ' REPORTS Folder
                fieldHasilLabReportsFolder = ApplicationConfiguration.ReadSetting(config, HASIL_LAB_REPORTS_FOLDER, HASIL_LAB_REPORTS_FOLDER_DEFAULT)
                ' Last setting read. Any new key belongs in this branch as well as in the defaults
                ' branch.
                fieldApplicationUrl = ApplicationConfiguration.ReadSetting(config, APPLICATION_URL, APPLICATION_URL_DEFAULT)
            End If

            ' Runs after either branch, so every call to Create replaces any LicenseInfo set
            ' earlier through the LicenseInfo property with a new instance marked invalid. A
            ' license assigned before Create is therefore lost.
            fieldLicenseInfo = New LicenseInfo
            fieldLicenseInfo.IsValid = False

        End Function

        ''' <summary>
        ''' Reads the inner text of the /config/connectionString element from a fixed XML file path
        ''' and returns it as a string.
        ''' </summary>
        Private Function LoadConnectionStringFromXML() As String
            Dim doc As XmlDocument = New XmlDocument()
            ' With no resolver, the document does not fetch any external DTDs or entities the file
            ' refers to while loading.
            doc.XmlResolver = Nothing
            doc.Load("D:\Source\MEDINFRASv1.1\CommonLibs\App_Data\config.xml")
            ' SelectSingleNode returns Nothing when the element is missing. Reading InnerText on
            ' the next line then throws a NullReferenceException.
            Dim node As XmlNode = doc.SelectSingleNode("/config/connectionString")
            Dim text As String = node.InnerText
            Return text
        End Function

#End Region

#Region "Properties"
        ''' <summary>
        ''' None of the section-backed properties has a setter, so their values change only when
        ''' Create runs again.
        ''' </summary>
        Public Shared ReadOnly Property EnablePageCache() As Boolean
            Get
                Return fieldEnablePageCache
            End Get
        End Property

        ''' <summary>
        ''' Expiry in seconds, for example 3600 when the section leaves it out.
        ''' </summary>
        Public Shared ReadOnly Property PageCacheExpiresInSeconds() As Integer
            Get
                Return fieldPageCacheExpiresInSeconds
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_ReportsAppl() As String
            Get
                Return fieldSetVarReportsAppl
            End Get
        End Property

        ''' <summary>
        ''' Data-access connection string: the section's value or, when the key or the whole section
        ''' is absent, the localhost fallback.
        ''' </summary>
        Public Shared ReadOnly Property ConnectionString() As String
            Get
                Return fieldConnectionString
            End Get
        End Property
        Public Shared ReadOnly Property ConfigurationConnectionString() As String
            Get
                Return fieldConfigurationConnectionString
            End Get
        End Property
        Public Shared ReadOnly Property EnableSsl() As Boolean
            Get
                Return fieldEnableSsl
            End Get
        End Property
        ''' <summary>
        ''' Branch code copied from the section.
        ''' </summary>
        Public Shared ReadOnly Property KodeCabang() As String
            Get
                Return fieldKodeCabang
            End Get
        End Property

        Public Shared ReadOnly Property ReportsFolder() As String
            Get
                Return fieldReportsFolder
            End Get
        End Property

        Public Shared ReadOnly Property CustomReportsFolder() As String
            Get
                Return fieldCustomReportsFolder
            End Get
        End Property

        Public Shared ReadOnly Property PhysicalReportsFolder() As String
            Get
                Return fieldPhysicalReportsFolder
            End Get
        End Property

        ''' <summary>
        ''' Application id, RJ_ when not configured.
        ''' </summary>
        Public Shared ReadOnly Property AppId() As String
            Get
                Return fieldAppId
            End Get
        End Property

        Public Shared ReadOnly Property ModuleAppl() As String
            Get
                Return fieldModuleAppl
            End Get
        End Property

        Public Shared ReadOnly Property ModuleApplCl() As String
            Get
                Return fieldModuleApplCl
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_StBayarPelunasan() As String
            Get
                Return fieldSetVarStBayarPelunasan
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_StBayarPP() As String
            Get
                Return fieldSetVarStBayarPP
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_StBayarPI() As String
            Get
                Return fieldSetVarStBayarPI
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_FontSize() As String
            Get
                Return fieldSetVarFontSize
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_Fontname() As String
            Get
                Return fieldSetVarFontName
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_CetakKwitansiOtomatis() As Boolean
            Get
                Return fieldSetVarCetakKwitansiOtomatis
            End Get
        End Property

        Public Shared ReadOnly Property SetVar_UrlLabMD() As String
            Get
                Return fieldSetVarUrlLabMD
            End Get
        End Property

        ''' <summary>
        ''' Whole-number value, 10 when the section does not supply one.
        ''' </summary>
        Public Shared ReadOnly Property SetVar_PPn() As Integer
            Get
                Return fieldSetVarPPn
            End Get
        End Property

        Public Shared ReadOnly Property UrlLabRI() As String
            Get
                Return fieldUrlLabRi
            End Get
        End Property

        Public Shared ReadOnly Property ApplicationURL() As String
            Get
                Return fieldApplicationUrl
            End Get
        End Property

        ''' <summary>
        ''' Not taken from the section. Each read asks Methods.GetSettingParameter for the
        ''' report-criteria parameter under the system-setup module, so every read performs a fresh
        ''' lookup and sees changes without a configuration reload.
        ''' </summary>
        Public Shared ReadOnly Property IsDisplayReportCriteria() As String
            Get
                Return Methods.GetSettingParameter(Constants.Parameter.RS_IS_DISPLAY_REPORT_CRITERIA, Constants.ModuleID.SYSTEM_SETUP)
            End Get
        End Property

        ''' <summary>
        ''' The only writable property. Whatever is assigned here is replaced by a new invalid
        ''' LicenseInfo the next time Create runs.
        ''' </summary>
        Public Shared Property LicenseInfo() As LicenseInfo
            Get
                Return fieldLicenseInfo
            End Get
            Set(ByVal value As LicenseInfo)
                fieldLicenseInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Creates a new SetVar on each read, looks up the kdpnjfarmasi value under RS_, trims it
        ''' and stores it in the shared field before returning it. Every read queries again, so the
        ''' field holds only the latest result.
        ''' </summary>
        Public Shared ReadOnly Property SetVar_kdpmedisFarmasi() As String
            Get
                Dim setvar As New SetVar
                fieldSetVarKdpmedisFarmasi = setvar.GetValue("kdpnjfarmasi", "RS_").Trim
                ' Clearing the local variable only drops this reference; the SetVar object itself
                ' is freed later by garbage collection.
                setvar = Nothing
                Return fieldSetVarKdpmedisFarmasi
            End Get
        End Property

        ''' <summary>
        ''' Same per-read pattern as SetVar_kdpmedisFarmasi, but the key and module come from the
        ''' Constants parameter and module ids.
        ''' </summary>
        Public Shared ReadOnly Property SetVar_KdJmBayarPerusahaan() As String
            Get
                Dim setvar As New SetVar
                fieldSetVarKdJmBayarPerusahaan = setvar.GetValue(Constants.Parameter.RS_PENJAMIN_BAYAR_INSTANSI, Constants.ModuleID.SYSTEM_SETUP).Trim
                setvar = Nothing
                Return fieldSetVarKdJmBayarPerusahaan
            End Get
        End Property

        ''' <summary>
        ''' Lab results reports folder, the section's value or its default after Create has run.
        ''' </summary>
        Public Shared ReadOnly Property HasilLabReportsFolder() As String
            Get
                Return fieldHasilLabReportsFolder
            End Get
        End Property
#End Region
    End Class
End Namespace
