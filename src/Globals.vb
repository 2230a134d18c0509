' Holds the program's shared state in one module: the skin XML document and its selected nodes,
' the skin images, colour settings kept as hex strings, scroll and simulator flags, sample game
' text, and arrays of interface text with one entry per language slot. Every member is Public and
' module-level, so any form can read or change it without holding a reference, and values last for
' the whole run of the process. Two helpers turn outside data into drawing types: GetImageFromFile
' decodes an image file from an in-memory copy of its bytes, and HexColorToSystemColor turns a hex
' string like the colour fields here into an opaque Color.
Imports System.Drawing
Imports System.Windows.Forms

Public Module Globals
    ''' <summary>
    ''' _Skin starts as an empty document rather than Nothing, so it can be loaded or queried at
    ''' once without a null check.
    ''' </summary>
    Public _Skin As New Xml.XmlDocument
    ''' <summary>
    ''' These node lists and the ones below start as Nothing and stay so until something assigns
    ''' them a selection, so reading Count or an item before that throws a NullReferenceException.
    ''' </summary>
    Public _SkinName, _SkinAuthor, _SkinVersion As Xml.XmlNodeList
    Public _Skintopbitmap, _Skinbottombitmap, _Skinmenubitmap, _Skincheatbitmap, _Skinscrollbitmap As  _
                                                                        Xml.XmlNodeList

    ''' <summary>
    ''' The skin images start as Nothing; code that draws them must cope with a skin that has not
    ''' been loaded yet.
    ''' </summary>
    Public _TopImage, _BottomImage, _MenuIconImage, _CheatIconImage As Bitmap
    ''' <summary>
    ''' The colour fields from here on hold six hex digits with no prefix, the form
    ''' HexColorToSystemColor reads as red, green and blue pairs; any string that fails its hex
    ''' check comes out black.
    ''' </summary>
    Public _CheatIconTransparency As String = "FFA3B1"
    Public _ScrollBarImage As Bitmap
    Public _ScrollBarTransparency As String = "FFA3B1"
    Public _ButtonFillColor As String = "8080FF"
    Public _WindowFillColor As String = "DFE4FF"
    Public _WindowBorderColor As String = "006BD7"
    Public _MenuIconTransparency As String = "FF00FF"
    Public _TextListColor As String = "1E2162"
    Public _TextWindowColor As String = "000000"
    Public _TextStatusColor As String = "ECF9FF"
    Public _SelectionColor As String = "5282FE"
    ''' <summary>
    ''' Unlike its neighbours this is a single-digit number rather than a six-digit colour, yet it
    ''' is also kept as a String, so callers must convert it before doing arithmetic with it.
    ''' </summary>
    Public _SelectionTransparency As String = "5"
    ''' <summary>
    ''' Uses the file dialog Filter syntax of alternating description and pattern parts split by
    ''' "|", giving five choices; a dialog's FilterIndex counts them from 1, so index 1 is the
    ''' bitmap entry.
    ''' </summary>
    Public _filter_all_images As String = "Bitmap Image (*.bmp)|*.bmp|JPEG Image (*.jpg)|*.jpg|" & _
                              "GIF Image (*.gif)|*.gif|PNG Image (*.png)|*.png|" & _
                              "Icon Image (*.ico)|*.ico"



    ''' <summary>
    ''' Two sets of six Bitmap fields, one set per prefix, all Nothing until assigned.
    ''' </summary>
    Public tl_bmp, tr_bmp, ml_bmp, mr_bmp, bl_bmp, br_bmp As Bitmap
    Public chtl_bmp, chtr_bmp, chml_bmp, chmr_bmp, chbl_bmp, chbr_bmp As Bitmap

    Public sb_bmp As Bitmap
    ''' <summary>
    ''' Scroll bar tracking state; the Boolean starts False and every position and offset starts at
    ''' zero, so nothing is treated as being dragged until code sets it.
    ''' </summary>
    Public scroll_bar_move As Boolean = False
    Public scroll_bar_add As Integer = 0
    Public bottom_x As Integer = 0
    Public bottom_y As Integer = 0
    Public scroll_bottom_y As Integer = 0
    Public scroll_bar_y As Integer = 0

    ''' <summary>
    ''' Starts at 255; as a plain Integer it is not tied to any timer until code copies it across.
    ''' </summary>
    Public timer_delay As Integer = 255

    ''' <summary>
    ''' These two flags are typed Object, so they hold boxed Booleans and can be given any other
    ''' value as well; comparisons on them are resolved late, at run time.
    ''' </summary>
    Public simulator_on As Object = True
    Public simulator_load As Object = False
    ''' <summary>
    ''' Both modes start at 0, the first case of whatever choice they select.
    ''' </summary>
    Public sim_mode As Integer = 0
    Public shot_mode As Integer = 0

    ''' <summary>
    ''' Index into the five-entry text arrays below; the starting value 0 picks each array's first
    ''' entry, the English text.
    ''' </summary>
    Public language As Integer = 0

    ''' <summary>
    ''' Joins each title's lines with vbNewLine, so one element draws as several lines; element 0 is
    ''' "..", ahead of the titles.
    ''' </summary>
    Public sim_text_array() As String = {"..", "BOMBERMAN" & vbNewLine & "UBISOFT Entertainment", _
                                         "Castlevania" & vbNewLine & "Dawn of Sorrow" & vbNewLine & "KONAMI", _
                                         "Dig Dug" & vbNewLine & "Digging Strike" & vbNewLine & "ATARI", _
                                         "MARIO KART DS" & vbNewLine & "Nintendo", _
                                         "Mario vs. Donkey Kong 2" & vbNewLine & "March of the Minis" & vbNewLine & _
                                         "Nintendo", _
                                         "New Super Mario Bros." & vbNewLine & "Nintendo", _
                                         "Scooby-Doo! Unmasked" & vbNewLine & "THQ", _
                                         "Star Wars Episode III" & vbNewLine & "Revenge of the Sith" & vbNewLine & _
                                         "Ubisoft", _
                                         "Super Mario 64 DS" & vbNewLine & "Nintendo", _
                                         "YOSHI'S ISLAND DS" & vbNewLine & "Nintendo", _
                                         "Yoshi Touch & Go" & vbNewLine & "Nintendo"}

    ''' <summary>
    ''' Matches sim_text_array entry for entry: the same ".." first, then the same titles in the
    ''' same order, each given as a file name with a size on a second line, so one index picks both
    ''' views of one game.
    ''' </summary>
    Public sim_text_file_array() As String = {"..", "0061 Bomberman (U).nds" & vbNewLine & "8 mbytes", _
                                              "0105 Castlevania -Dawn of Sorrow- (E).nds" & vbNewLine & _
                                              "64 mbytes", _
                                              "0531 Dig Dug -Digging Strike- (E).nds" & vbNewLine & "16 mbytes", _
                                              "0228 MARIO KART DS (J).nds" & vbNewLine & "32 mbytes", _
                                              "0884 Mario Vs. Donkey Kong 2 -March of the Minis- (E).nds" & _
                                              vbNewLine & "64 mbytes", _
                                              "0479 New Super Mario Bros (E).nds" & vbNewLine & "32 mbytes", _
                                              "0138 Scooby-Doo! -Unmasked- (U).nds" & vbNewLine & "16 mbytes", _
                                              "0076 Star Wars Episode III -Revenge of the Sith- (U).nds" & _
                                              vbNewLine & "32 mbytes", _
                                              "0056 Super Mario 64 DS(U).nds" & vbNewLine & "16 mbytes", _
                                              "0716 Yoshi's Island DS(E).nds" & vbNewLine & "32 mbytes", _
                                              "0013 Yoshi Touch & Go(E).nds" & vbNewLine & "16 mbytes"}

    ''' <summary>
    ''' Thirteen empty slots; the icons are not loaded here, so drawing code must check each slot
    ''' for Nothing.
    ''' </summary>
    Public sim_icon_array() As Bitmap = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                         Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}


    ''' <summary>
    ''' Each text array from here down has five entries in the same language order, so a single
    ''' index chooses one translation across all of them; adding a language means adding an entry to
    ''' every array, or that index runs past the end of the shorter ones.
    ''' </summary>
    Public Load_Skin_Str() As String = {"Load Skin", "Masukkan Skin", "加载皮肤", "Ikarga  ang Tanawin", "スキンの読み込み。"}
    Public Load_Top_Str() As String = {"Load Top Image", "Masukkan Imej Atas", "装载上屏图像", _
                                       "Ikarga ang pangibabaw na imahen", "トップイメージの読み込み。"}
    Public Author_Str() As String = {"Author:", "Pencipta:", "制作者：", "awtor: ", "作者"}
    Public Skin_Name_Str() As String = {"Skin Name:", "Nama Skin", "皮肤名称：", "Pangalan ng Tanawin: ", "スキン名"}
    Public Version_No_Str() As String = {"Version No.:", "Versi:", "版片编号：", "Verisyon No.: ", "バージョンナンバー"}
    Public Load_Bottom_Image_Str() As String = {"Load Bottom Image", "Masukkan Imej Bawah", "装载下屏图像", _
                                                "Ikarga ang panghuli na imahen", "ボトムイメージの読み込み。"}
    Public Save_Skin_Str() As String = {"Save Skin", "Simpan Skin", "保存皮肤", "Isave ang tanawin", "スキンの保存。"}
    Public Skin_Tester_Str() As String = {"Skin Tester", "Coba Skin", "皮肤测试", "Pang test ng tanawin", _
                                          "スキンテスター。"}
    Public Screen_Shots_Str() As String = {"Screen Shots", "Screen Shots", "屏幕截图", "Screen shots", _
                                           "スクリーンショット"}

    Public All_Views_Collage_Str() As String = {"All Views (Collage)", "Lihat Semua (Kumpulan)", _
                                                "所有主题（拼图式）", "Lahat ng Tanawin{kolehyo}", "オールビュー（コラージュ）"}
    Public All_Views_Str() As String = {"All Views", "Lihat Semua", "所有主题", "Lahat ng tanawin", "オールビュー"}
    Public Current_View_Str() As String = {"Current View", "Tampilan Sekarang", "当前主题", "Kasalukuyang tanawin", _
                                           "カレントビュー（現時のビュー）"}
    Public Save_Screen_Shot_Str() As String = {"Save Screen Shot", "Simpan Screen Shots", "保存屏幕截图", _
                                               "Isave ang screen shot", "スクリーンショットの保存"}
    Public Menus_Str() As String = {"Menus", "Menu", "菜单", "menu", "メニュー"}
    Public Enable_Cheats_Str() As String = {"Enable Cheats", "Aktifkan Cheat", "启动金手指", "Mang-daya", _
                                            "チート機能の許可"}
    Public Settings_Misc_Str() As String = {"Settings / Misc", "Settings / Misc", "设置/综合", _
                                            "Mga settings at iba pa", "セッティング/その他"}
    Public Cheat_Options_Str() As String = {"Cheat Options", "Opsi Cheat", "金手指选项", "Mang –daya Menu", _
                                            "チートオプション"}
    Public View_File_Str() As String = {"View: File", "Lihat : File", "浏览：文件名", "Tanawin : file", _
                                        "ファイルを観る。"}
    Public View_ROM_Str() As String = {"View: ROM", "Lihat : ROM", "浏览：ROM名", "Tanawin :ROM", "ロムを観る。"}
    Public Main_menu_Str() As String = {"Main Menu", "Menu Utama", "主菜单", "Ang Unang Menu", "メインメニュー"}
    Public Backgrounds_Str() As String = {"Backgrounds", "Latar", "背景", "Pondo", "背景"}
    Public Menu_Icons_Str() As String = {"Menu Icons", "Menu Ikon", "菜单图标", "Menu Icon", _
                                         "メニューアイコン"}
    Public Erase_Background_Str() As String = {"Erase Background", "Hapus Latar", "清除背景", _
                                               "Ibura ang tanawin", "背景削除"}
    Public Import_Background_Str() As String = {"Import Background", "Masukkan Latar", "导入背景", _
                                                "Magimport ng tanawin", "背景のインポート（取り込み）"}

    Public Menu_Bitmap_Str() As String = {"Menu Bitmap", "Menu Bitmap", "菜单图标位图", "Menu bitmap", _
                                          "メニュービットマップ"}
    Public Unselected_Str() As String = {"Unselected", "Tidak Terpilih", "取消选择", "Hindi Napili", "選択されていない物"}
    Public Selected_Str() As String = {"Selected", "Terpilih", "选择", "Mga Napili", _
                                       "選択されている物"}
    Public Transparent_Colour_Str() As String = {"Transparent Colour", "Warna Transparan", "透明色", _
                                                 "Transparent na Kulay", "透明な色"}
    Public Load_Menu_Bitmap_Str() As String = {"Load Menu Bitmap", "Masukkan Menu Bitmap", "载入菜单位图", _
                                               "Ikarga ang Menu Bitmap", "メニュービットマップの読み込み"}
    Public Cheat_Icons_Str() As String = {"Cheat Icons", "Ikon Cheat", "金手指图标", "Mga pandaya na Icons",  _
    "チートアイコン"}
    Public Load_Cheat_Bitmap_Str() As String = {"Load Cheat Bitmap", "Masukkan Cheat Bitmap", "载入金手指位图", _
                                                "Ikarga ang Pandaya na Bitmap", "チートビットマップの読み込み"}
    Public ScrollBar_Str() As String = {"ScrollBar", "ScrollBar", "滚动条", "Scroll bar", "スクロールバー"}
    Public Load_Scroll_Bitmap_Str() As String = {"Load Scroll Bitmap", "Masukkan Bitmap Scroll", _
                                                 "装载滚动条位图", "Ikarga ang Scroll Bitmap", _
                                                 "スクロールビットマップの読み込み"}
    Public Selection_Transparency_Str() As String = {"Selection Transparency", "Transparan yang Terpilih", _
                                                     "选择透明度", "Pagpili na transparency", "透明度の選択"}
    Public Selection_Colour_Str() As String = {"Selection Colour", "Warna Kolom Pilihan", "选择颜色", _
                                               "Pagpili ng mga Kulay", "セレクション　カラー"}
    Public Text_Status_Colour_Str() As String = {"Text Status Colour", "Warna Teks", "菜单文本颜色", _
                                                 "Kulay ng Text Menu", "テキスト　ステータス　カラー"}

    Public Text_List_Colour_Str() As String = {"Text List Colour", "Warna Teks List", "文本颜色", _
                                               "Listahan ng kulay sa text", "テキスト　リスト　カラー"}
    Public Text_Window_Colour_Str() As String = {"Text Window Colour", "Warna Teks Window", "视窗文本颜色", _
                                                 "Listahan ng kulay sa text window", "テキスト　ウィンドウ　カラー"}
    Public Window_Border_Colour_Str() As String = {"Window Border Colour", "Warna Pembatas Frame", _
                                                   "窗口边框颜色", "Kulay sa paligid ng window", "ウィンドウ　ボーダーカラー"}
    Public Button_Fill_Colour_Str() As String = {"Button Fill Colour", "Warna Tombol Terpilih", "按键填充色", _
                                                 "Kulay sa ilalim", "ボタンに色を加える"}
    Public Window_Fill_Colour_Str() As String = {"Window Fill Colour", "Warna LatarWindow", "窗口填充色", _
                                                 "Kulay sa window", "ウィンドウに色を加える"}
    Public Skin_Info_Str() As String = {"Skin Info", "Informasi Skin", "皮肤信息", "Mga info sa tanawin", _
                                        "スキン　インフォ"}
    ''' <summary>
    ''' Gives the name shown for each language slot, in the same order as the index used by the
    ''' other arrays.
    ''' </summary>
    Public Language_Str() As String = {"English", "Indonesia", "语言", "Tagalog", "言語"}
    Public Options_Str() As String = {"Options", "Opsi", "选项", "Pagpipilian", "オプション"}

    Public DSLite_Skin_Editor_Str() As String = {"DSLite Skin Editor", "DSLite Skin Editor", "DSLite 皮肤编辑器", _
                                                 "Ds lite pangiba ng pondo", "DSLite スキンエディター"}
    Public Start_Str() As String = {"Start", "Mulai", "开始", "simula", "スタート"}
    Public Select_Cheats_Str() As String = {"Select Cheats", "Pilih Cheats", "选择金手指", "Pagpili ng pandaya", _
                                            "セレクトチート"}
    Public Clear_Str() As String = {"Clear", "Hapus", "清除", "Erase lahat na pandaya", "クリア"}
    Public Cheat_Group_1_Str() As String = {"Cheat Group 1", "Grup Cheat 1", "金手指组 1", "Pandya na grupo 1", _
                                            "チートグループ１"}
    Public Cheat_1_Str() As String = {"Cheat 1", "Cheat 1", "金手指码 1", "Pandaya 1", "チート１"}
    Public Cheat_2_str() As String = {"Cheat 2", "Cheat 2", "金手指码 2", "Pandaya 2", "チート２"}
    Public Cheat_Group_2_Str() As String = {"Cheat Group 2", "Grup Cheat 2", "金手指组 2", "Pandaya grupo 2", _
                                            "チートグループ２"}
    Public Cheat_Group_3_Str() As String = {"Cheat Group 3", "Grup Cheat 3", "金手指组 3", "Pandaya grupo 3", _
                                            "チートグループ３"}
    Public Cheat_3_Str() As String = {"Cheat 3", "Cheat 3", "金手指码 3", "Pandaya 3", "チート３"}
    Public with_2_lines_Str() As String = {"with 2 lines", "dengan 2 baris", "有 2 行", "May 2 guhit", "２つの線と一緒に"}
    Public Enhanced_Mode_Enabled_Str() As String = {"Enhanced Mode: Enabled", "Mode Tambahan : Aktifkan", _
                                                    "增强模式：启动", "Enhanced mode: on", "精度向上モード:有効です。"}
    Public Cheat_Codes_Disabled_Str() As String = {"Cheat Codes: Disabled", "Kode Cheat : Non Aktif", _
                                                   "金手指模式：关闭", "Pandaya na code : off", "チートコード:無効です。"}
    Public LCD_Brightness_2_Str() As String = {"LCD Brightness: 2", "Cahaya LCD : 2", "液晶亮度：2", _
                                               "Lcd na brightness:2", "LCD　明るさ：２"}
    Public Language_English_Str() As String = {"Language: English", "Bahasa : Indonesia", "语言：英语", _
                                               "Wika : english", "Language: English"}
    Public Boot_from_Slot_2_Str() As String = {"Boot from Slot 2", "Mulai dari Slot 2", "引导SLOT2", _
                                               "Boot sa Slot 2", "スロット２より起動"}
    Public Return_To_Main_menu_Str() As String = {"Return To Main Menu", "Kembali ke Menu awal", "返回主菜单", _
                                                  "Balik sa Main Menu", "メインメニューに戻る"}
    ''' <summary>
    ''' The question is split over this array and cheat_codes_for_this_game_str, so the two have to
    ''' be shown together with the same index for the sentence to read right.
    ''' </summary>
    Public Do_You_Want_To_enable_Str() As String = {"Do you want to enable", "Apakah anda ingin mengaktifkan", _
                                                    "您是否需要启动", "Gusto mo na enable", "動作を可能にしますか？"}

    Public cheat_codes_for_this_game_str() As String = {"cheat codes for this game?", "Cheat untuk game ini?", _
                                                        "此游戏的金手指？", "Mga pandaya sa laro na ito?", _
                                                        "このゲームのチートコードの"}

    ''' <summary>
    ''' Yes_Str and No_Str hold the button captions that pair with the cheat question above.
    ''' </summary>
    Public Yes_Str() As String = {"Yes", "Ya", "YES", "oo", "はい"}
    Public No_Str() As String = {"No", "Tidak", "NO", "hindi", "いいえ"}

    Public Games_Homebrew_Str() As String = {"Games / Homebrew", "Games / Homebrew", "游戏/自制软件", "Laro/homebrew", _
                                             "ゲーム/ホームブリュー"}
    Public Media_str() As String = {"Media", "Media", "媒体播放", "media", "メディア"}

    ''' <summary>
    ''' The &amp; joins only break long literals over source lines; each language slot is still one
    ''' message string.
    ''' </summary>
    Public The_top_bitmap_file_was_not_found_str() As String = {"The top Bitmap file was not found and was not" & _
    " loaded.", "Bitmap bagian atas tidak ditemukan atau tidak dimasukkan", "上屏的位图文件未找到，无法装载", _
    "Ang itaas na bitmap file ay hindi Makita at hindi na load.", _
    "トップビットマップファイルが見つからないため、読み込む事ができませんでした。"}
    Public Error_str() As String = {"Error", "Error", "错误", "mali", "エラー"}

    Public the_bottom_bitmap_file_was_not_found_str() As String = {"The bottom Bitmap file was not found and" & _
    " was not loaded.", "Bitmap bagian bawah tidak ditemukan atau tidak dimasukkan", _
    "下屏的位图文件未到到，无法装载", "Ang ilalim na bitmap file hindi Makita at hindi na load.", _
    "ボトムビットマップファイルが見つからないため、読み込む事ができませんでした。"}
    Public the_menu_icon_bitmap_file_was_not_found_str() As String = {"The menu icon Bitmap file was not found and" & _
    " was not loaded.", "Bitmap Ikon tidak ditemukan atau tida dimasukkan", "菜单图标位图文件未找到，无法装载", _
    "Ang menu icon bitmap ay hindi Makita at hindi ma load.", _
    "メニューアイコンのビットマップファイルが見つからないため、読み込む事ができませんでした。"}
    Public the_cheat_icon_bitmap_file_was_not_found_str() As String = {"The cheat icon Bitmap file was not found " & _
    "and was not loaded.", "Bitmap Ikon tidak ditemukan atau tida dimasukkan", "金手指图标位图文件未找到，无法装载", _
    "Ang pandaya na icon bitmap file ay hindi Makita at hindi ma load.", _
    "チートアイコンのビットマップファイルが見つからないため、読み込む事ができませんでした"}
    Public the_scrollbar_bitmap_file_was_not_found_str() As String = {"The scrollbar Bitmap file was not found " & _
    "and was not loaded.", "Bitmap Scrollbar tidak ditemukan atau tidak dimasukkan", "滚动条位图文件未找到，无法装载", _
    "Ang scrollbar bitmap file ay hindi Makita at hindi ma load.", _
    "スクロールバーのビットマップファイルが見つからないため、読み込むことができませんでした。"}

    ''' <summary>
    ''' The overwrite question goes with Skin_Exists_str, which holds the matching title text.
    ''' </summary>
    Public do_you_want_to_overwrite_the_skin_str() As String = {"Do you want to overwrite the skin?", _
        "Apakah anda ingin menimpa skin yang telah ada?", "您是否要覆盖掉当前皮肤？", "Gusto mo palitan ang tanawin?", _
                                                                "スキンの上書きを希望されますか？"}
    Public Skin_Exists_str() As String = {"Skin Exists", "Skin Ada", "当前皮肤已存在", "May tanawin", _
                                          "スキンは既に存在しています。"}

    ''' <summary>
    ''' Every By_Str entry ends in a space so a name can be appended straight after it, whereas
    ''' Author_Str entries mostly lack one.
    ''' </summary>
    Public By_Str() As String = {"By: ", "Oleh : ", "By: ", "Autor; ", "By "}

    Public Version_Str() As String = {"Version: ", "Versi : ", "版本号： ", "verisyon; ", "バージョン"}
    Public Colours_Str() As String = {"Colours", "Warna", "颜色", "Kulay", "色"}

    ''' <summary>
    ''' Returns the decoded Image; a missing or unreadable file makes the FileStream constructor
    ''' throw and data that is not an image makes Image.FromStream throw, and since nothing is
    ''' caught here both reach the caller.
    ''' </summary>
    Public Function GetImageFromFile(ByVal sFile As String) As Image
        Dim objFileStream As System.IO.FileStream
        Dim arBuffer() As Byte
        ' Opening for read only keeps the call working on files that allow no write access.
        objFileStream = New System.IO.FileStream(sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' ReDim takes an upper bound, so this gives Length + 1 elements; CInt means a file larger
        ' than Integer.MaxValue bytes overflows here.
        ReDim arBuffer(CInt(objFileStream.Length))
        objFileStream.Read(arBuffer, 0, CInt(objFileStream.Length))
        ' Closing the file before decoding means the image does not hold it open, so the same path
        ' can be overwritten or deleted while the Image is still in use, which Image.FromFile
        ' would prevent.
        objFileStream.Close()
        ' The memory stream is left open on purpose: GDI+ may read from its source stream for as
        ' long as the Image lives, so closing it here could break later drawing or saving.
        Dim objMemStream As New System.IO.MemoryStream(arBuffer)
        Dim objBmp As Image = Image.FromStream(objMemStream)
        Return objBmp
    End Function

    ''' <summary>
    ''' The result is a boxed System.Drawing.Color returned as Object, so callers must cast or
    ''' convert it before using Color members under strict typing.
    ''' </summary>
    Public Function HexColorToSystemColor(ByVal colorstr As String) As Object
        Dim blue, green, red, hexValue As Integer

        ' Prefixing "&H" makes IsNumeric test the string as a Visual Basic hex literal, so letters
        ' outside 0-9 and A-F or an empty string fail here instead of in Int64.Parse.
        If IsNumeric("&H" & colorstr) Then
            ' Parse with HexNumber takes the digits without the prefix; the Long result is then
            ' narrowed into the Integer hexValue.
            hexValue = Int64.Parse(colorstr, System.Globalization.NumberStyles.HexNumber)
        Else
            ' Invalid text falls back to 0, which the steps below turn into black rather than an
            ' error.
            hexValue = 0
        End If

        ' Splits the number into bytes, with the lowest byte as blue, the next as green and the
        ' third as red; for "0A0B0C" hexValue is 658188, so blue is 658188 Mod 256 = 12.
        blue = hexValue Mod 256
        ' The / makes a Double and Int floors it, so 658188 / 256 = 2571.05 floors to 2571, and
        ' 2571 Mod 256 gives green 11.
        green = Int(hexValue / 256) Mod 256
        ' Dividing by 65536 and flooring gives 10 and Mod 256 keeps it 10 for red; the Mod also
        ' drops any digits above the lowest six, so an eight-digit string loses its top byte.
        red = Int(hexValue / 256 / 256) Mod 256

        ' The three-argument FromArgb always sets alpha to 255, so no input here can give a
        ' transparent colour.
        HexColorToSystemColor = System.Drawing.Color.FromArgb(red, green, blue)
    End Function

End Module
