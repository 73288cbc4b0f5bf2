' Holds the program's shared state as public module-level fields, constants and structures, with
' no methods, so any code in the project can read and write the same values directly. Database
' handles, path and code strings, three groups of table-name arrays with counts and positions, key
' structures and stored form sizes all live here. Nothing enforces an order of use, and each field
' keeps its default (Nothing, empty or zero) until other code assigns it. Option Strict Off lets
' callers assign these fields through implicit narrowing conversions.
Option Strict Off
Option Explicit On
Imports scripting
Module basGlobal
	'//=====================================================================================
	'//　ｲﾒｰｼﾞ管理（ﾒｲﾝ処理）
	'//　バージョン　：Ver.1.3.1.0
	'//=====================================================================================
	Structure IMAGESTRC
		''' <summary>
		''' IMAGESTRC is a value type, so assigning gtImgSel to another variable copies all six
		''' fields rather than sharing them.
		''' </summary>
		Dim tKosh As String
		Dim tFuzu As String
		Dim tSei1 As String
		Dim tKind As Short
		Dim tMakF As String
		Dim tName As String
	End Structure

	Public giOrgInFlg As Short
	Public gsSelPath As String
	Public giInputFlg As Short
	Public giOrgCnt As Integer
	Public giMDNo As Short
	Public giMDSum As Integer
	''' <summary>
	''' Both DAO.Database fields stay Nothing until opened elsewhere, and calling a member on either
	''' before then raises NullReferenceException.
	''' </summary>
	Public gprDB As DAO.Database
	Public gprDBName As String

	Public gsDBFlg As String
	Public gsKojiNo As String
	Public gsKojiNen As String

	Public gsForm As String
	Public giEndFlg As Integer
	Public gsINDEX_XML As String
	Public gsINDE_DTD As String
	''' <summary>
	''' Declared without bounds, gsNewDir and the other unsized arrays below are Nothing until a
	''' ReDim gives them a length.
	''' </summary>
	Public gsNewDir() As String
	Public gsDivCnt As Short

	Public gtImgSel As IMAGESTRC

	Public Const gsHelpCaption As String = "操作説明"

	Public gsShubetu_name As String
	Public giShisetu As Short
	Public giFrmFlg As Short

	Public giSikutyosonFlg As Short

	Public giRow As Short

	Public gSisetuDB As DAO.Database
	Public gSisetuDBName As String

	Public Const gSisetu As String = "Sisetu.ini"
	Public gsSisetuIni As String
	Public gsPath As String

	Public gsDBPath As String
	Public gsAppFPath As String
	Public gsPrName As String
	Public gsTikenCode As String
	Public gsJimshoCode As String
	Public gsShutyoCode As String
	Public gsTikenName As String
	Public gsJimshoName As String
	Public gsShutyoName As String
	Public gsDSN As String

	''' <summary>
	''' giOyaTableSu and giOyaPos are separate integers that nothing here ties to the lengths of the
	''' gsOya arrays, and the Ko and Mago groups follow the same layout.
	''' </summary>
	Public gsOyaTableName() As String
	Public gsOyaSisetuName() As String
	Public gsOyaKousyuName() As String
	Public gsOyaKousyu() As String
	Public giOyaTableSu As Integer
	Public giOyaPos As Integer

	Public gsKoTableName() As String
	Public gsKoSisetuName() As String
	Public gsKoKousyuName() As String
	Public gsKoKousyu() As String
	Public giKoTableSu As Integer
	Public giKoPos As Integer

	Public gsMagoTableName() As String
	Public gsMagoSisetuName() As String
	Public gsMagoKousyuName() As String
	Public gsMagoKousyu() As String
	Public giMagoTableSu As Integer
	Public giMagoPos As Integer

	Public giOyaKoFlg As Short
	Public giTurokuOyaFlg As Short
	Public giTurokuKoFlg As Short
	''' <summary>
	''' typeSisetuKey is declared further down the module, which VB allows, and these two value-type
	''' fields hold separate data, so changing one does not change the other.
	''' </summary>
	Public gtypeSisetuKey As typeSisetuKey
	Public gtypeTourokuKey As typeSisetuKey

	Public giChkCnt As Integer

	Public gsKoji_no() As String
	Public gsKoji_year() As String

	Structure typeCode
		Dim Code As String
		Dim Naiyou As String
	End Structure

	Public gtypeCode() As typeCode
	Public giCode As Short
	Public gAppVer As String

	Public frmShisetuSelectW As Integer
	Public frmShisetuSelectH As Integer
	Public frmShisetuSetW As Integer
	Public frmShisetuSetH As Integer
	Public frmShisetuSet2W As Integer
	Public frmShisetuSet2H As Integer
	Public frmTyouyou1W As Integer
	Public frmTyouyou1H As Integer
	Public frm2002_1W_1 As Integer
	Public frm2002_1H_1 As Integer
	Public frm2002_1W_2 As Integer
	Public frm2002_1H_2 As Integer

	Public gKsjFilePath As String

	Structure typeRC
		Dim Row As Short
		Dim Col As Short
	End Structure

	''' <summary>
	''' VB array declarations give the upper bound, so gtypeSoukatuRC(12) has 13 elements indexed 0
	''' to 12, and gtypeKihonRC(7) has 8.
	''' </summary>
	Public gtypeSoukatuRC(12) As typeRC
	Public gtypeItiranRC(12) As typeRC
	Public gtypeKihonRC(7) As typeRC

	Public glSisetuCnt As Integer

	Structure typeMichiKey
		Dim ChikenC As String
		Dim JimushoC As String
		Dim ShuchoshoC As String
		Dim Rosen As String
		Dim GenkyuC As String
		Dim SeiriNo1 As String
		Dim SeiriNo2 As String
		Dim SeiriNo3 As String
	End Structure

	Public gMichiKey() As typeMichiKey

	Public giKeyPos1 As Integer
	Public giKeyPos2 As Integer
	Public giKeyPos3 As Integer
	Public glReturn As Integer
	Public glRecordMax As Integer

	Structure typeSisetuKey
		Dim kojiNo As String
		Dim FuzuNo As String
		Dim Seri1 As String
		Dim Seri2 As String
		Dim Seri3 As String
	End Structure
	''' <summary>
	''' By the same upper-bound rule, gsKojiArray(6) holds 7 strings and gsOrgArray(21) holds 22,
	''' and each element is Nothing until assigned.
	''' </summary>
	Public gsKojiArray(6) As String
	Public gsOrgArray(21) As String
	Public gstrParameterMdb(10) As String
	Public gstrChiseiName(10) As String
	Public gsDbSavedSeiri1 As String
	Public PFlgKizonData As Integer

End Module
