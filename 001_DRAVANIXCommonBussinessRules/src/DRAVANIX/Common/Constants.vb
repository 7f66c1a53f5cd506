' Holds the shared string constants that the rest of the program keys on: module prefixes,
' parameter keys, user messages, date and number format patterns, an input mask, field codes,
' journal interface labels and bridging status codes. Each group sits in its own NotInheritable
' class nested in Constants, so callers reach a value as Constants.Group.NAME. Nothing here holds
' state or runs logic. A value only takes effect when other code matches it against a key, code or
' format routine, so changing a value changes what it matches. Because these are Const, each value
' is copied into a calling assembly when that assembly is compiled, so an edit takes effect only
' after dependents are rebuilt.
Imports DRAVANIX.Common.BussinessRules
Namespace Global.DRAVANIX.Common
''' <summary>
''' Global in the namespace fixes it from the root, so it is not nested under the project's root
''' namespace. The outer class declares no members of its own and only groups the nested classes.
''' </summary>
Public NotInheritable Class Constants

#Region "Module ID"
    ''' <summary>
    ''' Each prefix ends in an underscore, and all eleven values are distinct. Most are three
    ''' characters long, but MEDICAL_CHECK_UP is four ("MCU_"), so prefix length is not fixed.
    ''' </summary>
    Public NotInheritable Class ModuleID
        Public Const SYSTEM_SETUP As String = "RS_"
        Public Const EMERGENCY_CARE As String = "RD_"
        Public Const IN_PATIENT As String = "RI_"
        Public Const OUT_PATIENT As String = "RJ_"
        Public Const DIAGNOSTIC_SUPPORT As String = "MD_"
        Public Const MEDICAL_CHECK_UP As String = "MCU_"
        Public Const FINANCE As String = "FN_"
        Public Const PHARMACY As String = "FM_"
        Public Const GENERAL_LOGISTIC As String = "LG_"
        Public Const GENERAL_LEDGER As String = "GL_"
        Public Const MEDICAL_RECORD As String = "RM_"
    End Class
#End Region

#Region "Parameter"
    ''' <summary>
    ''' Keys for configuration parameters. A few entries share their string with another entry, as
    ''' noted where they occur. Two constants with the same value are the same key and can't be told
    ''' apart once passed along.
    ''' </summary>
    Public NotInheritable Class Parameter
        Public Const FM_KODE_FIELD_UANG_R As String = "flduangr"
        Public Const FM_KODE_FIELD_KETERANGAN_DISTRIBUSI As String = "fldktdist" 'keterangan distribusi
        Public Const FM_KODE_FIELD_TIPE_DISTRIBUSI As String = "fldtpdist" 'table tipe distribusi
        Public Const FM_KODE_FIELD_JENIS_KELAMIN As String = "fldseks" 'table jenis kelamin
        Public Const FM_KODE_FIELD_JENIS_PASIEN_RESEP As String = "fldjnpsnrs" 'table jenis pasien resep
        Public Const FM_KODE_FIELD_JENIS_PENJUALAN As String = "fldjnjual" 'table jenis penjualan
        ''' <summary>
        ''' These three per-unit variants, and the bebas one below, don't start with the fld used by
        ''' the other field keys. The value is what gets matched, so keep it exactly as written.
        ''' </summary>
        Public Const FM_KODE_FIELD_JENIS_PENJUALAN_RI As String = "jnjualri" 'table jenis penjualan
        Public Const FM_KODE_FIELD_JENIS_PENJUALAN_RJ As String = "jnjualrj" 'table jenis penjualan
        Public Const FM_KODE_FIELD_JENIS_PENJUALAN_RD As String = "jnjualrd" 'table jenis penjualan
        Public Const FM_KODE_FIELD_JENIS_PENJUALAN_BEBAS As String = "jnjualbbs" 'table jenis penjualan bebas
        Public Const FM_KODE_FIELD_JENIS_RESEP As String = "fldjnrsp" 'table jenis resep
        Public Const FM_KODE_FIELD_JENIS_DISKON As String = "fldjndisc" 'table jenis diskon
        Public Const FM_KODE_FIELD_PEMAKAI As String = "fldpemakai" 'table pemakai

        ''' <summary>
        ''' From here to the KONSINYASI entries, the keys come in pairs: a gd… value beside an lk…
        ''' value, with matching suffixes (for example gdrd with lkrd). Add or rename them in pairs
        ''' so the two halves stay aligned.
        ''' </summary>
        Public Const FM_KODE_GUDANG_TUNAI As String = "gdcash" 'KDGDGUD
        Public Const FM_KODE_LOKASI_TUNAI As String = "lkcash" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_PENERIMAAN As String = "gdterima" 'KDGDGUD
        Public Const FM_KODE_LOKASI_PENERIMAAN As String = "lkterima" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_PRODUKSI As String = "gdproduksi" 'KDGDGUD
        Public Const FM_KODE_LOKASI_PRODUKSI As String = "lkproduksi" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_RETUR As String = "gdretur" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RETUR As String = "lkretur" 'KDGDLOKS

        ''' <summary>
        ''' Same strings as LG_GUDANG_RETUR_PEMBELIAN_TUNAI and LG_LOKASI_RETUR_PEMBELIAN_TUNAI
        ''' further down. Both names therefore reach one pair of keys, and changing only one side
        ''' would split them.
        ''' </summary>
        Public Const FM_KODE_GUDANG_RETUR_TUNAI As String = "gdreturcsh" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RETUR_TUNAI As String = "lkreturcsh" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_RD As String = "gdrd" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RD As String = "lkrd" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_RI As String = "gdri" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RI As String = "lkri" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_RJ As String = "gdrj" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RJ As String = "lkrj" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_RETUR_RESEP_RI As String = "gdreturri" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RETUR_RESEP_RI As String = "lkreturri" 'KDGDLOKS

        ''' <summary>
        ''' Unlike the RI pair just above, the names carry no RJ, but the values end in rj.
        ''' </summary>
        Public Const FM_KODE_GUDANG_RETUR_RESEP As String = "gdreturrj" 'KDGDGUD
        Public Const FM_KODE_LOKASI_RETUR_RESEP As String = "lkreturrj" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_ROP_DINAMIS As String = "gdropdns" 'KDGDGUD
        Public Const FM_KODE_LOKASI_ROP_DINAMIS As String = "lkropdns" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_PENJUALAN_BEBAS As String = "gdbbs" 'KDGDGUD
        Public Const FM_KODE_LOKASI_PENJUALAN_BEBAS As String = "lkbbs" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_FARMASI As String = "gdfm" 'KDGDGUD
        Public Const FM_KODE_LOKASI_FARMASI As String = "lkfm" 'KDGDLOKS

        Public Const FM_KODE_GUDANG_KONSINYASI As String = "gdksy" 'KDGDGUD
        Public Const FM_KODE_LOKASI_KONSINYASI As String = "lkksy" 'KDGDLOKS

        Public Const FM_KODE_PELAYANAN_FARMASI As String = "kdlayanfm"
        Public Const FM_KODE_PELAYANAN_RETUR As String = "lynreturfm"
        Public Const FM_KODE_PELAYANAN_RESEP_TAMBAHAN As String = "kdlayanfmtbh"
        Public Const FM_KODE_PELAYANAN_RESEP_RETUR_RD As String = "lynrtrrd"
        Public Const FM_KODE_PELAYANAN_RESEP_RI As String = "lynrspri"
        Public Const FM_KODE_PELAYANAN_RESEP_RETUR_RI As String = "lynrtrri"

        ''' <summary>
        ''' One markup key for cash sales and one for credit (hutang) sales.
        ''' </summary>
        Public Const FM_KODE_MARKUP_PELAYANAN_TUNAI As String = "kdmktunai"
        Public Const FM_KODE_MARKUP_PELAYANAN_HUTANG As String = "kdmkhutang"

        ''' <summary>
        ''' Four markup keys, one each for rawat jalan, resep bebas, obat bebas and rawat inap.
        ''' </summary>
        Public Const FM_KODE_MARKUP_RAWAT_JALAN As String = "mkrsprj"
        Public Const FM_KODE_MARKUP_RESEP_BEBAS As String = "mkrspbbs"
        Public Const FM_KODE_MARKUP_OBAT_BEBAS As String = "mkobatbbs"
        Public Const FM_KODE_MARKUP_RAWAT_INAP As String = "mkrspri"

        'konfigurasi shift gudang
        Public Const FM_SHIFT1A As String = "shift1a"
        ''' <summary>
        ''' With FM_SHIFT1A above, there are six shift keys: an a and a b variant for each of shifts
        ''' 1 to 3.
        ''' </summary>
        Public Const FM_SHIFT1B As String = "shift1b"
        Public Const FM_SHIFT2A As String = "shift2a"
        Public Const FM_SHIFT2B As String = "shift2b"
        Public Const FM_SHIFT3A As String = "shift3a"
        Public Const FM_SHIFT3B As String = "shift3b"

        ' PEMBULATAN RESEP "bulat"
        Public Const FM_PEMBULATAN_RESEP As String = "bulat"

        ' EMBALACE 
        Public Const FM_EMBALACE As String = "embalace"

        ' PEMBAGI UANG R KUMULATIF
        Public Const FM_PEMBAGI_UANG_R_KUMULATIF As String = "bgrkum"
        'GL & FN
        Public Const FM_TIPE_CUSTOMER As String = "fldtpcust" '25 Jenis Customer
        'field cara penjualan 'instruksi penyerahan 'LY 'fldLY' 'dimanfaatkan sebagai cara bayar
        Public Const FM_TIPE_DISTRIBUSI_USER_ENTRY As String = "tpdistuser" 'penjualan

        'nilai parameter KDCONST untuk FM lihat di table KONSTANTA
        Public Const FM_STATUS_LOKASI As String = "stlokasi"
        Public Const FM_CARA_BAYAR As String = "carabayar"

        'uang R di parameterkan
        Public Const FM_BATAS_PEMBULATAN_TARIF As String = "btsbulattf"
        Public Const FM_UANG_R_MURAH As String = "uangrmurah"
        Public Const FM_UANG_R_SEDANG As String = "uangrsdg"
        Public Const FM_UANG_R_MAHAL As String = "uangrmahal"

        Public Const FM_JENIS_KARTU_KREDIT As String = "fldjncard"
        Public Const FM_KODE_FIELD_BANK As String = "fldbank"

        Public Const FM_TIPE_SUPPLIER As String = "fldtpsupp" 'Tipe supplier
        Public Const FM_KELOMPOK_SUPPLIER As String = "fldklsupp" 'Kelompok supplier
        Public Const FM_KODE_PASIEN_INSTANSI As String = "kdpasieninstansi"
        Public Const FM_KODE_RUANG_FARMASI As String = "ruangfm"
        Public Const FM_KODE_DOKTER_FARMASI As String = "dokterfm"
        Public Const FM_KODE_POLI_FARMASI As String = "polifm"
        Public Const FM_KODE_SUPPLIER_NON_HARGA As String = "supnonhrg"

        Public Const FM_KODE_TENDER As String = "fldtender"
        Public Const FM_KODE_PLAFON As String = "plafon"
        Public Const FM_KODE_PEMESAN As String = "pemesan"

        Public Const FM_KODE_GROUP_R_KUMULATIF As String = "grprkum"

        'KONFIGURASI USER
        Public Const FM_FLAG_MASUK_PEMBAYARAN_RESEP_BEBAS As String = "mskbyrbbs"
        ''' <summary>
        ''' With the flag on the line above, there are five payment-entry flags, one per sale kind:
        ''' resep bebas, obat bebas, RD, RJ and RI.
        ''' </summary>
        Public Const FM_FLAG_MASUK_PEMBAYARAN_OBAT_BEBAS As String = "mskbyrobb"
        Public Const FM_FLAG_MASUK_PEMBAYARAN_RAWAT_DARURAT As String = "mskbyrrd"
        Public Const FM_FLAG_MASUK_PEMBAYARAN_RAWAT_JALAN As String = "mskbyrrj"
        Public Const FM_FLAG_MASUK_PEMBAYARAN_RAWAT_INAP As String = "mskbyrri"
        Public Const FM_FLAG_UBAH_HISTORY As String = "ubahhis"

        ' OBAT
        Public Const FM_FLAG_KODE_SUPPLIER_MTX_ITEM As String = "kdsuppmtx"
        Public Const FM_FLAG_RESEP_BEBAS_CHECK_OBAT As String = "rspbbsob"

        Public Const FM_FLAG_ROP_DINAMIS As String = "ropdinamis"
        Public Const FM_PRICE_CONTROL_USER As String = "prcctrusr"
        Public Const FM_FLAG_UBAH_HARGA As String = "rubahharga"

        'jenis resep
        Public Const FM_JENIS_RESEP As String = "jnrsp"
        Public Const FM_JENIS_RESEP_BEBAS As String = "jnrspbbs"

        Public Const FM_TIPE_DISTRIBUSI_REORDER_PERMINTAAN As String = "tpdistrod"

        Public Const FM_AUTOMATIC_PRICE_INCREASE As String = "priceinc"
        Public Const FM_AUTOMATIC_PRICE_PBF As String = "updatepbf"

        'JENIS PENJUALAN OBAT BEBAS
        Public Const FM_JENIS_PENJUALAN_OBAT_BEBAS As String = "jnjualobb"

        'Instansi Karyawan
        Public Const FM_KODE_INSTANSI_KARYAWAN As String = "instkry"
        ' Cara Perhitungan PPh
        Public Const FM_PPh As String = "pph"
        ' PPN Penjualan
        Public Const FM_PPN_JUAL As String = "ppnjual"

        Public Const LG_GUDANG_PEMBELIAN_TUNAI As String = "gdpcash" 'KDGDGUD
        Public Const LG_LOKASI_PEMBELIAN_TUNAI As String = "lkpcash" 'KDGDLOKS
        ''' <summary>
        ''' This value and LG_PPN_PENJUALAN below repeat the strings of FM_STATUS_LOKASI and
        ''' FM_PPN_JUAL. Either name therefore reaches the same key.
        ''' </summary>
        Public Const LG_STATUS_LOKASI As String = "stlokasi"
        'LOG
        Public Const LG_PPN_PENJUALAN As String = "ppnjual"
        Public Const LG_GUDANG_RETUR_PEMBELIAN_TUNAI As String = "gdreturcsh" 'KDGDGUD
        Public Const LG_LOKASI_RETUR_PEMBELIAN_TUNAI As String = "lkreturcsh" 'KDGDLOKS

        Public Const RS_PENJAMIN_BAYAR_INSTANSI As String = "kdjmbayarins"
        ''' <summary>
        ''' Written in mixed case, unlike most keys here. Keep the casing exactly, since any
        ''' case-sensitive comparison would not match another spelling.
        ''' </summary>
        Public Const RS_IS_DISPLAY_REPORT_CRITERIA As String = "isDisplayReportCriteria"

        Public Const PARAM_FORMAT_MRN As String = "format_norm"
    End Class
#End Region

#Region "Message Box Text"
    ''' <summary>
    ''' Indonesian texts shown to the user about access to care wards.
    ''' </summary>
    Public NotInheritable Class MessageBoxText
        Public Const MSG_NOT_AUTHORIZED_TO_ANY_WARD As String = "Maaf, Anda tidak memiliki akses ke ruang perawatan manapun."
        ''' <summary>
        ''' Composite format text with one placeholder, {0}, so it goes through String.Format with
        ''' one argument, such as a ward name. String.Format throws a FormatException if no argument
        ''' is supplied for {0}. The message above has no placeholder and can be shown as it stands.
        ''' </summary>
        Public Const MSG_NOT_AUTHORIZED_TO_SELECTED_WARD As String = "Maaf, Anda tidak memiliki akses ke ruang perawatan {0}."
    End Class
#End Region

#Region "Format String"
    ''' <summary>
    ''' .NET custom format patterns. In the date patterns, MM is the month and mm is the minute, and
    ''' HH is the 24-hour clock.
    ''' </summary>
    Public NotInheritable Class FormatString
        ''' <summary>
        ''' Hyphens are literal in .NET date patterns, so output is always day-month-year joined by
        ''' hyphens, whatever the culture. Text parsed with this same pattern must have exactly that
        ''' shape.
        ''' </summary>
        Public Const FORMAT_DATE As String = "dd-MM-yyyy"
        ''' <summary>
        ''' Two digits each for hour and minute on a 24-hour clock, so 2:07 in the afternoon gives
        ''' "14:07" and 9:05 in the morning gives "09:05".
        ''' </summary>
        Public Const FORMAT_TIME As String = "HH:mm"
        ''' <summary>
        ''' The comma and dot are placeholders for the current culture's group and decimal
        ''' separators. 1234.5 gives "1,234.50" under an English or invariant culture and "1.234,50"
        ''' under an Indonesian one. 0 gives "0.00", and -1234.5 gets a leading minus.
        ''' </summary>
        Public Const FORMAT_CURRENCY As String = "#,##0.00"
        ''' <summary>
        ''' Equals FORMAT_DATE, then a space, then FORMAT_TIME. Change it together with them so all
        ''' three stay consistent.
        ''' </summary>
        Public Const FORMAT_DATETIME As String = "dd-MM-yyyy HH:mm"
    End Class
#End Region

#Region "Mask Format"
    Public NotInheritable Class MaskFormat
        ''' <summary>
        ''' Four digit positions around a literal colon, matching the two-digit hour and minute
        ''' shape of FORMAT_TIME. The mask fixes only that shape; it does not keep hours below 24 or
        ''' minutes below 60.
        ''' </summary>
        Public Const TIME_MASK As String = "99:99"
    End Class
#End Region

#Region "Module Field"
    ''' <summary>
    ''' Field codes in upper case. The laboratory codes below share the LB_ prefix, and no value
    ''' repeats within this class.
    ''' </summary>
    Public NotInheritable Class Field
        Public Const JENIS_KELAMIN As String = "KDSEKS"
        Public Const PENJAMIN_BAYAR As String = "JMBAYAR"
        Public Const PENGIRIM As String = "PENGIRIM"

        'LABORATORIUM
        Public Const LABORATORY_UNIT As String = "LB_UNIT"
        Public Const LABORATORY_STATUS_PASIEN As String = "LB_STPSN"
        Public Const LABORATORY_TIPE_ANALYZER As String = "LB_TPANLYZ"
        Public Const LABORATORY_JENIS_PASIEN As String = "LB_JNPSN"
        Public Const LABORATORY_SATUAN_UMUR As String = "LB_SATUMUR"
        Public Const LABORATORY_CETAKAN As String = "LB_CETAKAN"
        Public Const LABORATORY_KELOMPOK_FRACTION As String = "LB_KLFR"

    End Class
#End Region

#Region "Interface Proses Journal"
    ''' <summary>
    ''' Labels that each begin with a level tag (L1:, L2: or L3:) followed by a space. There is one
    ''' L1 label, three L2 labels, and the rest are L3. The whole string, tag included, is the
    ''' value, so keep it character for character wherever it is matched or shown.
    ''' </summary>
    Public NotInheritable Class InterfaceProsesJurnal
        Public Const L1_General_Sistem_Perkiraan As String = "L1: General Sistem Perkiraan"
        Public Const L2_Group_Pendapatan_dan_Diskon As String = "L2: Group Pendapatan dan Diskon"
        Public Const L2_Group_Product_Account As String = "L2: Group Product Account"
        Public Const L2_Group_Hutang_dan_Piutang As String = "L2: Group Hutang dan Piutang"

        Public Const L3_Penerimaan_Kasir As String = "L3: Penerimaan Kasir"
        Public Const L3_Pendapatan_Rawat_Jalan As String = "L3: Pendapatan Rawat Jalan"
        Public Const L3_Pendapatan_Rawat_Inap As String = "L3: Pendapatan Rawat Inap"
        Public Const L3_Pendapatan_IGD As String = "L3: Pendapatan IGD"
        Public Const L3_Pendapatan_Penunjang_Medis As String = "L3: Pendapatan Penunjang Medis"
        Public Const L3_Pendapatan_Farmasi_Resep_OTC As String = "L3: Pendapatan Farmasi Resep OTC"
        Public Const L3_Pendapatan_MCU As String = "L3: Pendapatan MCU"
        Public Const L3_Pendapatan_MCU_Per_Unit As String = "L3: Pendapatan MCU Per Unit"
        Public Const L3_Pendapatan_Laboratorium As String = "L3: Pendapatan Laboratorium"
        Public Const L3_Pendapatan_Non_Operasional As String = "L3: Pendapatan Non Operasional"

        Public Const L3_Diskon_Final_Rawat_Jalan As String = "L3: Diskon Final Rawat Jalan"
        Public Const L3_Diskon_Final_Rawat_Inap As String = "L3: Diskon Final Rawat Inap"
        Public Const L3_Diskon_Final_Penunjang_Medis_Datang_Langsung As String = "L3: Diskon Final Penunjang Medis Datang Langsung"
        Public Const L3_Biaya_Jasa_Medis_Rawat_Jalan As String = "L3: Biaya Jasa Medis Rawat Jalan"
        Public Const L3_Biaya_Jasa_Medis_Rawat_Inap As String = "L3: Biaya Jasa Medis Rawat Inap"
        Public Const L3_Biaya_Jasa_Medis_IGD As String = "L3: Biaya Jasa Medis IGD"
        Public Const L3_Biaya_Jasa_Medis_Penunjang_Medis_Datang_Langsung As String = "L3: Biaya Jasa Medis Penunjang Medis Datang Langsung"
        Public Const L3_Biaya_Jasa_Medis_MCU As String = "L3: Biaya Jasa Medis MCU"

        Public Const L3_Persediaan As String = "L3: Persediaan"
        Public Const L3_HPP As String = "L3: HPP"
        Public Const L3_Biaya As String = "L3: Biaya"

        Public Const L3_Pembayaran_Hutang As String = "L3: Pembayaran Hutang"
        Public Const L3_Hutang_Supplier As String = "L3: Hutang Supplier"
        Public Const L3_Hutang_Jasa_Medis As String = "L3: Hutang Jasa Medis"

        Public Const L3_Penerimaan_Piutang As String = "L3: Penerimaan Piutang"
        Public Const L3_Piutang_Dalam_Perawatan As String = "L3: Piutang Dalam Perawatan"
        Public Const L3_Piutang_Dalam_Proses As String = "L3: Piutang Dalam Proses"
        Public Const L3_Piutang_Instansi As String = "L3: Piutang Instansi"

        Public Const L3_Pemusnahan_Aktiva_Tetap As String = "L3: Pemusnahan Aktiva Tetap"
    End Class
#End Region

#Region "BPJS Bridging Code"
    ''' <summary>
    ''' Status codes kept as strings, so they compare against text rather than numbers. "200" and
    ''' "422" are the HTTP status codes for OK and Unprocessable Entity.
    ''' </summary>
    Public NotInheritable Class BPJSBridgingCode
        Public Const STATUS_OK As String = "200"
        Public Const STATUS_UNABLETOPROCESS As String = "422"
    End Class
#End Region
End Class
End Namespace
