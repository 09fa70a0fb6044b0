Option Strict On
Option Explicit On

Imports system.windows.forms
Imports MySql.Data.MySqlClient
Imports ADODB

''' <summary>
''' Globals shared across forms for database settings, table columns and edition state.
''' </summary>
Module mod_general

	'Adding new column (01/11/2004)
	Public Structure SQLTableColDef
		Dim Name As String
		Dim DataType As String
		Dim AllowNulls As Boolean
		Dim Enable As Boolean
	End Structure

	'CSV database definitions (11/11/2004)
	Public Structure DB_Setting
		Dim SQL_db_path As String
		Dim SQL_tablename As String
		Dim SQL_table_columns As String
		Dim dbCreate As Boolean
		Dim tblCreate As Boolean
		Dim SQL_Filesize_limit As Long
		Dim SQL_Server As String
		Dim SQL_User As String
		Dim SQL_PSW As String
		Dim SQL_type As Integer
	End Structure

	''' <summary>
	''' One shared copy. Every form reads and writes the same settings.
	''' </summary>
	Public mSQL_setting As DB_Setting

	Public Structure App_operation
		Dim CSV_backup_code As Integer
		Dim CSV_path As String
		Dim CSV_backup_path As String
		Dim CSV_Col As String
	End Structure

	Public mOPE_setting As App_operation

	Public mSaveCol As Boolean = False
	Public mColChanged As Boolean = False

	'Editions as Get_SoftwareVersion sets EditionType
	Public Enum eSQLEditionTypes
		sqletFree = 0	'LITE
		sqletPro = 1
		sqletEval = 2	'disabled
	End Enum

	Public EditionType As Integer = -1
	'Record the upgraded license type
	Public LicType As Integer = 0

	''' <summary>
	''' The license file sits beside the executable. frmUpgrade writes the upgrade code to this
	''' path.
	''' </summary>
	Public LicFileName As String = Application.StartupPath & "\FL1Lic.licx"

	Public SQLTransMAX As Long
	Public SQLUsageNow As Long

	Public MAX_LITESQL_TRANS As Integer = 80000
	'The maximum of the table columns (01/11/2004)
	Public MAX_SQLTBLCOL As Integer = 30
	Public SQLTblMemory As Integer = 0

	'Master column definition (01/11/2004)
	Public SQLTblCol(0) As SQLTableColDef
	'Table column setting for Privinor SQL only (11/11/2004)
	Public SQLTblColSetting(0) As SQLTableColDef

End Module
