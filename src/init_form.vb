''' <summary>
''' State shared by Demo, its dialogs and its worker threads, and the fingerprint module SDK's
''' calls. On this machine the library "zazsdk" is the stand-in of stubs/ (libzazsdk.so).
''' </summary>
Module init_form
    ' hHandle(0) is the device handle: ZAZOpenDeviceEx writes it into the array it is given.
    Public hHandle(0) As Integer
    ' 0 Chinese, 1 English.
    Public language As Integer
    ' True while a continuous capture, enrolment or search runs.
    Public lxflag As Boolean
    ' Link found by the probe: 0 and 2 USB modes, 1 serial, &HFF none.
    Public bcomusb_flag As Integer
    Public com_num As Integer
    Public finger_type As String
    Public DataBaseSize As Integer
    Public handle_info_size As String
    Public handle_info_level As String
    Public handle_info_address As String
    Public handle_info_product As String
    Public handle_info_version As String
    Public handle_info_sensor As String
    Public level As Integer
    Public SPackSize As String
    Public SBaud As Integer
    Public imghaveflag As Boolean
    Public Imgarray() As Byte
    ' Window the SDK draws fingerprint images into (Demo's PictureBox1).
    Public img_handle As IntPtr
    Public form_fingeradd_addr As Integer
    Public form_fingeradd_flag As Boolean
    Public form_fingeradd_cover As Boolean
    Public form_display_img As Boolean
    Public form_cover_save As Boolean
    Public form_list_select As String
    Public form_file() As String
    Public timeover As Boolean
    Public timeover_count As Integer
    ' Presses per enrolment, set by the sensor type.
    Public g_nEN_NUM As Integer
    Public g_nMaxTry As Integer

    ''' <summary>
    ''' Every function here returns a status code. Callers treat 0 as success and pass any other
    ''' code to ZAZErr2Str for a message. The callers shown pass -1 as nAddr.
    ''' </summary>
    Declare Function ZAZOpenDeviceEx Lib "zazsdk" (ByVal hHandle() As Integer, ByVal nDeviceType As Integer, ByVal iCom As Integer, ByVal iBaud As Integer, ByVal nPackageSize As Integer, ByVal iDevNum As Integer) As Integer
    Declare Function ZAZCloseDeviceEx Lib "zazsdk" (ByVal hHandle As Integer) As Integer
    Declare Function ZAZVfyPwd Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal pPassword() As Char) As Integer
    ''' <summary>
    ''' The returned text is marshaled from the native string into a .NET String.
    ''' </summary>
    Declare Function ZAZErr2Str Lib "zazsdk" (ByVal nErrCode As Integer) As String
    ''' <summary>
    ''' Array parameters declared ByVal still hand the native side a pointer to the caller's
    ''' elements. The function writes its result into that array, so the caller must allocate it
    ''' large enough.
    ''' </summary>
    Declare Function ZAZReadInfPage Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal pInf() As Byte) As Integer
    ''' <summary>
    ''' nPage selects one page of the index table. The template list reads more than one page,
    ''' because slots on both pages are listed.
    ''' </summary>
    Declare Function ZAZReadIndexTable Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nPage As Integer, ByVal pIndex() As Byte) As Integer
    ''' <summary>
    ''' Collect_img polls this call until it stops returning 2, and only then reads the image.
    ''' </summary>
    Declare Function ZAZGetImage Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer) As Integer
    ''' <summary>
    ''' The image goes into pImageData, and iImageLength receives its length through ByRef. Callers
    ''' use a 73728-byte buffer.
    ''' </summary>
    Declare Function ZAZUpImage Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal pImageData() As Byte, ByRef iImageLength As Integer) As Integer
    Declare Function ZAZDownImage Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal pImageData() As Byte, ByVal iLength As Integer) As Integer
    ''' <summary>
    ''' The image is drawn into the window whose handle is given, so a worker thread can pass a
    ''' handle read earlier on the UI thread.
    ''' </summary>
    Declare Function ZAZShowFingerData Lib "zazsdk" (ByVal hWnd As IntPtr, ByVal pImageData() As Byte) As Integer
    Declare Function ZAZImgData2BMP Lib "zazsdk" (ByVal pImageData() As Byte, ByVal pFileName As String) As Integer
    ''' <summary>
    ''' Reads a BMP file into an image buffer, which is how image files are turned back into device
    ''' images.
    ''' </summary>
    Declare Function ZAZGetImgDataFromBMP Lib "zazsdk" (ByVal hHandle As Integer, ByVal pFileName As String, ByVal pImageData() As Byte, ByRef iImageLength As Integer) As Integer
    ''' <summary>
    ''' Builds features from the current image into buffer 1 or 2. The test helpers use buffer 1 for
    ''' a new touch and buffer 2 for a template loaded from a slot.
    ''' </summary>
    Declare Function ZAZGenChar Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer) As Integer
    ''' <summary>
    ''' Compares the two buffers and returns the score through ByRef. The test helper Holds treats a
    ''' score above 50 as the same finger.
    ''' </summary>
    Declare Function ZAZMatch Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByRef iScore As Integer) As Integer
    Declare Function ZAZRegModule Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer) As Integer
    ''' <summary>
    ''' Writes the template in iBufferID into library slot iPageID. Store calls ZAZDownImage, then
    ''' ZAZGenChar, then this function.
    ''' </summary>
    Declare Function ZAZStoreChar Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer, ByVal iPageID As Integer) As Integer
    Declare Function ZAZLoadChar Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer, ByVal iPageID As Integer) As Integer
    ''' <summary>
    ''' Searches iPageNum slots from iStartPage for the template in iBufferID. The slot found and
    ''' its score come back through the two ByRef arguments.
    ''' </summary>
    Declare Function ZAZHighSpeedSearch Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer, ByVal iStartPage As Integer, ByVal iPageNum As Integer, ByRef iMbAddress As Integer, ByRef iScore As Integer) As Integer
    ''' <summary>
    ''' Deletes nDelPageNum consecutive slots starting at iStartPageID.
    ''' </summary>
    Declare Function ZAZDelChar Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iStartPageID As Integer, ByVal nDelPageNum As Integer) As Integer
    Declare Function ZAZEmpty Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer) As Integer
    ''' <summary>
    ''' The count comes back in iMbNum. With three templates stored, the count button shows 3.
    ''' </summary>
    Declare Function ZAZTemplateNum Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByRef iMbNum As Integer) As Integer
    ''' <summary>
    ''' Writes the template in a buffer to a file; ZAZDownCharFromFile loads such a file back into a
    ''' buffer.
    ''' </summary>
    Declare Function ZAZUpChar2File Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer, ByVal pFileName As String) As Integer
    Declare Function ZAZDownCharFromFile Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal iBufferID As Integer, ByVal pFileName As String) As Integer
    Declare Function ZAZSetledsound Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nCode1 As Integer, ByVal nCode2 As Integer, ByVal nCode3 As Integer, ByVal nCode4 As Integer, ByVal nCode5 As Integer) As Integer
    Declare Function ZAZSetBaud Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nBaudNum As Integer) As Integer
    Declare Function ZAZSetPacketSize Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nSize As Integer) As Integer
    Declare Function ZAZSetSecurLevel Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nLevel As Integer) As Integer
    Declare Function ZAZGetRandomData Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal pRandom() As Byte) As Integer
    ''' <summary>
    ''' Callers pass a 32-byte array for one notepad page, and ZAZWriteNotepad takes the same size.
    ''' </summary>
    Declare Function ZAZReadNotepad Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nPage As Integer, ByVal pContent() As Byte) As Integer
    Declare Function ZAZWriteNotepad Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nPage As Integer, ByVal pContent() As Byte) As Integer
    Declare Function ZAZDoUserDefine Lib "zazsdk" (ByVal hHandle As Integer, ByVal nAddr As Integer, ByVal nLine As Integer, ByVal nValue As Integer) As Integer
End Module
