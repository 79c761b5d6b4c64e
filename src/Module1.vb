' Holds the program's shared settings as module-level fields. Lookup tables keyed by form number
' give a database code, a version and a form title for the base, МО and ООПТ variants. Further
' fields hold the current form number, paths, the connection string, Excel template names and
' display strings built from that number. Fields are initialized in declaration order when the
' module is first used, so each derived string reads the values declared above it. The connection,
' dataset and workbook/worksheet objects are single instances shared by every caller.
Imports System.Data.OleDb

Module mdlПараметры

    ''' <summary>
    ''' Base-variant tables are keyed by the bare form number; for example "9" maps to code "41" and
    ''' version "2.0".
    ''' </summary>
    Public dict_CodesBD_Base As New Dictionary(Of String, String) From {{"9", "41"}, {"15", "42"}, {"16", "43"}, {"4", "44"}, {"8", "47"}, {"14", "48"}}
    Public dict_Version_Base As New Dictionary(Of String, String) From {{"9", "2.0"}, {"15", "2.0"},
                                                                   {"16", "2.0"}, {"4", "2.0"}, {"8", "2.0"},
                                                               {"14", "2.0"}}
    Public dict_Заголовок_Base As New Dictionary(Of String, String) From
                {{"9", "Сведения об объемах использования лесов"},
                {"15", "Установленные и выполненные мероприятия по воспроизводству лесов"},
                {"16", "Установленные и выполненные мероприятия по охране и  защите лесов"},
                {"8", "Сведения о расчётной лесосеке"},
                {"14", "Сведения об объектах лесного семеноводства"},
                {"4", "Характеристика лесничества (лесопарка)"}
                }

    ''' <summary>
    ''' The МО and ООПТ code and version tables use suffixed keys such as "9_МО", while their title
    ''' tables below use bare numbers, so lookups into them need different keys.
    ''' </summary>
    Public dict_CodesBD_МО As New Dictionary(Of String, String) From
                {{"9_МО", "53"},
                {"15_МО", "54"},
                {"16_МО", "55"}
                 }

    ''' <summary>
    ''' dict_CodesBD, dict_Version and dict_Заголовок start as Nothing and hold no entries until a
    ''' table is assigned to them.
    ''' </summary>
    Public dict_CodesBD As Dictionary(Of String, String)
    Public dict_Version_МО As New Dictionary(Of String, String) From
                {{"9_МО", "2.1"},
                {"15_МО", "2.1"},
                {"16_МО", "2.1"}
                 }
    Public dict_Version As Dictionary(Of String, String)
    Public dict_Заголовок_МО As New Dictionary(Of String, String) From
                {{"9", "Сведения об объемах использования лесов"},
                {"15", "Установленные и выполненные мероприятия по воспроизводству лесов"},
                {"16", "Установленные и выполненные мероприятия по охране и  защите лесов"}
                }

    Public dict_CodesBD_ООПТ As New Dictionary(Of String, String) From
                {{"9_ООПТ", "49"},
                {"15_ООПТ", "51"},
                {"16_ООПТ", "52"}
                 }

    Public dict_Заголовок As Dictionary(Of String, String)

    Public dict_Version_ООПТ As New Dictionary(Of String, String) From
                {{"9_ООПТ", "2.1"},
                {"15_ООПТ", "2.1"},
                {"16_ООПТ", "2.1"}
                 }

    Public dict_Заголовок_ООПТ As New Dictionary(Of String, String) From
                {{"9", "Сведения об объемах использования лесов"},
                {"15", "Установленные и выполненные мероприятия по воспроизводству лесов"},
                {"16", "Установленные и выполненные мероприятия по охране и  защите лесов"}
                }
    '------------------------------------------------------------
    'Отладка
    Public Const m_КнСловаря As Boolean = False

    'НАЧАЛЬНЫЕ ПАРАМЕТРЫ
    Public appVersion As String = "2.1"
    Public accVersionCur As String = "" 'версия ABBS для передачи на сервер
    Public accCodeBase As String = ""   'код формы ABBS для протокола и передачи на сервер
    Public СоздаемНовуюВерсию As Boolean = False
    ''' <summary>
    ''' Declared without a type, so it is an Object; concatenating it with strings below still
    ''' yields a string.
    ''' </summary>
    Public ООПТ_МО_Или_Нет = "ООПТ"
    Public номерГЛР_безООПТ As String = "16" ' ACCESS. ИЗМЕНЯТЬ ЗДЕСЬ
    ''' <summary>
    ''' With the values above this gives "16_ООПТ", which is a key of dict_CodesBD_ООПТ (code "52")
    ''' and dict_Version_ООПТ ("2.1"). It must stay below both fields it reads, because initializers
    ''' run in order.
    ''' </summary>
    Public номерГЛР As String = номерГЛР_безООПТ + "_" + ООПТ_МО_Или_Нет  'Изменить в книге Excel
    ''' <summary>
    ''' Builds the Access file path in the startup folder; with the current values the file name is
    ''' БД_16_ГЛР_ООПТ_2.1.mdb.
    ''' </summary>
    Public strBD As String = String.Format("{0}\БД_{1}_ГЛР_{2}_{3}.mdb", Application.StartupPath, номерГЛР_безООПТ, ООПТ_МО_Или_Нет, appVersion)


    Public nameFolders() As String = {"АрхивыДляПересылки", "Загрузка", "Шаблоны", "Настройка"}

    ' Ведение протокола
    Public fileProtocol As String = Application.StartupPath & "\ПротоколЗагрузки.txt"
    Public fileErrors As String = Application.StartupPath & "\ПротоколОшибок.txt"

    Public КодСубъекта As String = ""
    Public КодЛесничества As String = ""
    ' Параметры досупа к БД
    Public strConnBD As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source='{0}';Persist Security Info=False;"
    ''' <summary>
    ''' strConnBD keeps a {0} placeholder for String.Format to fill with the database path; cn and
    ''' ds are one connection and one dataset shared by every user of the module.
    ''' </summary>
    Public cn As New OleDbConnection
    Public ds As New DataSet

    'Параметры для выгрузки в Excel
    Public Shablon_GLR_sub As String = номерГЛР_безООПТ & "-ГЛР_шаблон_суб.xls"
    ''' <summary>
    ''' Template names follow the form number, e.g. 16-ГЛР_шаблон_суб.xls and
    ''' 16-ГЛР_шаблон_лесн.xls.
    ''' </summary>
    Public Shablon_GLR_lesn As String = номерГЛР_безООПТ & "-ГЛР_шаблон_лесн.xls"
    ''' <summary>
    ''' Typed as Object, so members called on these are resolved at runtime.
    ''' </summary>
    Public myWB As New Object
    Public myWS As New Object

    ' Перечень таблиц
    Public listTables As New List(Of String) From {"Вход", "ПериодОтчета"}
    ''' <summary>
    ''' With the current values this is "ГЛР_16_ООПТ_2.1".
    ''' </summary>
    Public appProject As String = "ГЛР_" + номерГЛР + "_" + appVersion 'Название приложения
    Public strПриказ As String = "Приложение " + номерГЛР_безООПТ + " к приказу Минприроды России от 06.10.2016 №514" 'Номер Приказа
    ''' <summary>
    ''' IIf appends " ООПТ" only when номерГЛР contains it, giving "АРМ 16-ГЛР ООПТ" with the
    ''' current values.
    ''' </summary>
    Public strНазваниеПр As String = "АРМ " + номерГЛР_безООПТ + "-ГЛР" _
                & IIf(номерГЛР.Contains("ООПТ"), " ООПТ", "")
    Public strПояснениеКЗаголовку As String = "для формирования сведений по форме " + номерГЛР_безООПТ + " ГЛР"
    ''' <summary>
    ''' The text spans several lines joined with vbCrLf and ends with a line break.
    ''' </summary>
    Public appInfoTech As String = "© ФГБУ «Brinevik», 2019 (версия " _
                                  & appVersion + ")" + vbCrLf +
            "Информационная поддержка (000) 000 00 00" + vbCrLf
End Module
