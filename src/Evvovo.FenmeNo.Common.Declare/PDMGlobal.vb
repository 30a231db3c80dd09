Public Module PDMGlobal

    ''' <summary>
    ''' Values start at 1, so the default 0 is not a member.
    ''' </summary>
    ''' <summary>
    ''' 签名的数据样式: 3 为文档(有签名图片用图片, 否则用名字)
    ''' </summary>
    Public Enum WorkFlowDataType
        WKF_DOCUMENT = 3
    End Enum

    Public Enum IntegrateType
        Excel = 1
        Xml = 2
        Table = 3
        ''' <summary>
        ''' The ERP choices of FrmIntegrateTypeSelect: K3 is written into tables (UilCommFunc tests
        ''' IntegrateType "3"), U8 reads an XML file.
        ''' </summary>
        K3 = Table
        U8 = Xml
    End Enum

    ''' <summary>
    ''' Values are distinct bits meant to be combined with Or. There is no Flags attribute, so
    ''' ToString of a combination such as 3 prints the number, not the member names. No member is 0,
    ''' so an unassigned value matches nothing.
    ''' </summary>
    Public Enum DocDataType
        isDataOnly = 1          '只有属性
        isAppData = 2           '应用程序数据
        isSysObj = 4            '系统对象
        isprocessdata = 8       '工艺数据
        is3ddata = 16           '三维模型数据
        IsPutoutDoc = 32        '外来数据
        isForm = 64              '纸质单据
    End Enum

    ''' <summary>
    ''' The callers name each operation in several spellings; every spelling has the value of the
    ''' member it means (FrmDocCreateForm: 0 new, 1 modify, 2 save as, 3 read-only).
    ''' </summary>
    ''' <summary>
    ''' 打开已有文档进行编辑(UilDocCommFunc.OpenDoc)
    ''' </summary>
    Public Const DOC_EXIST As OpType = OpType.Modify
    ''' <summary>
    ''' FrmPSM 的窗口类型(intType)与 CustomProductTreeView.DocType: 0 零件, 1 图档, 2 文档, 3 文档列表
    ''' </summary>
    Public Enum vbDocType
        Part = 0
        Drawing = 1
        Document = 2
        DocGrid = 3
        WFDoc = 4
    End Enum
    ''' <summary>
    ''' PDMPart.PartClass: 0 零件, 1 文档
    ''' </summary>
    Public Enum vbPartClass
        Part = 0
        Document = 1
    End Enum
    ''' <summary>
    ''' 视图上的版本权限位: 4 检出, 1024 升级检出
    ''' </summary>
    Public Enum FenmeNoRightEnum
        FenmeNoVerCHECKOUT = 4
        FenmeNoVerCREATE = 1024
    End Enum
    Public Enum OpType
        AddNew = 0
        Modify = 1
        addcon = 2
        PDMReadOnly = 3
        Add = AddNew
        AddObj = AddNew
        AddOp = AddNew
        Create = AddNew
        [New] = AddNew
        isAdd = AddNew
        oAdd = AddNew
        OpAdd = AddNew
        opaddDoc = AddNew
        opnew = AddNew
        OP_ADD = AddNew
        NEW_OBJ = AddNew
        nPLMAddNew = AddNew
        pdmNew = AddNew
        Edit = Modify
        EditOBJ = Modify
        EditType = Modify
        child_edoc = Modify
        isModify = Modify
        OpModify = Modify
        OpUpdate = Modify
        opupdateDoc = Modify
        opedit = Modify
        OP_MODIFY = Modify
        OP_EDIT = Modify
        oUpdate = Modify
        Update = Modify
        UpdateOp = Modify
        MOD_OBJ = Modify
        nPLMModify = Modify
        pdmUpdate = Modify
        ''' <summary>
        ''' FrmFolderManage opens a part it has just checked out with None, so it is editable.
        ''' </summary>
        None = Modify
        Copy = addcon
        CopyNew = addcon
        CreateAs = addcon
        View = PDMReadOnly
        Browse = PDMReadOnly
        isView = PDMReadOnly
        oView = PDMReadOnly
        oplook = PDMReadOnly
        loking = PDMReadOnly
        [ReadOnly] = PDMReadOnly
        Read = PDMReadOnly
        其它 = PDMReadOnly
        ReadType = PDMReadOnly
        ''' <summary>
        ''' FrmProperty: fields read-only and OK pressed on load.
        ''' </summary>
        Print = 4
        ''' <summary>
        ''' FrmDocCreateNormal: the dialog is read-only and saves nothing.
        ''' </summary>
        Remove = 5
    End Enum

    ''' <summary>
    ''' nsrrok is 0, so an unassigned variable of this type already reads as ok.
    ''' </summary>
    Public Enum IsNextStepReadyToRunEnum
        nsrrok = 0
        nsrrNO = 1
        nsrrERR = 2
        Ready = nsrrok
        notReady = nsrrNO
    End Enum

    ''' <summary>
    ''' No values are given, so members number 0 to 15 in declaration order (solidworks = 0, CATIA =
    ''' 15); inserting or reordering a member renumbers every stored value. The order differs from
    ''' LoginType, so a value of one cannot be cast to the other.
    ''' </summary>
    Public Enum SoftName
        solidworks
        solidedge
        IDEAS
        proengineer
        UNIGRAPHICS
        caxa
        INVENTOR
        autocad
        MDS
        MSWORD
        MSEXCEL
        mechanical
        PROENGINEERDRW
        OTHER
        protel
        CATIA
    End Enum

    Public Enum LoginType
        TiMessage = 11011
        FenmeNo = 11012
        TiAllCatch = 11013
        TiConfig = 11014


        AUTOCAD = 11015 'Autocad
        ''' <summary>
        ''' Each tool code below is an offset from AUTOCAD, so changing AUTOCAD shifts all of them;
        ''' for example CATIA is 11015 + 13 = 11028 and CAPPERP is 11029.
        ''' </summary>
        MDS = AUTOCAD + 1          'MDS
        MECHANICAL = AUTOCAD + 2   'Autocad Mechanical
        MSWORD = AUTOCAD + 3       'microsoft word
        MSEXCEL = AUTOCAD + 4       'microsoft excel
        PROENGINEER = AUTOCAD + 5   'pro/engineer
        UNIGRAPHICS = AUTOCAD + 6   'unigraphics
        SOLIDWORKS = AUTOCAD + 7   'solidworks
        CAXA = AUTOCAD + 8    'caxa
        SOLIDEDGE = AUTOCAD + 9   'SolidEdge
        IDEAS = AUTOCAD + 10  'IDEAS
        PROTEL = AUTOCAD + 11
        INVENTOR = AUTOCAD + 12  'inventor
        CATIA = AUTOCAD + 13
        CAPPERP = AUTOCAD + 14

        ''' <summary>
        ''' Not set: FrmLogin refuses to start with it.
        ''' </summary>
        None = 0
        LT_AsAdminToolSet = TiConfig
        LT_AsSelect = TiAllCatch
        ''' <summary>
        ''' Message is the application server's message port (FrmIncept sends to 11002).
        ''' </summary>
        Message = 11002
        ''' <summary>
        ''' The names FenmeNoIface gives each CAD program; 11030 and 11031 are the full-text and
        ''' open-file ports, so an unlisted program takes 11032.
        ''' </summary>
        LoginTypeAutoCAD = AUTOCAD
        LoginTypeMDS = MDS
        LoginTypeMechanical = MECHANICAL
        LoginTypeMSWORD = MSWORD
        LoginTypeMSEXCEL = MSEXCEL
        LoginTypeProE = PROENGINEER
        LoginTypeUnigraphics = UNIGRAPHICS
        LoginTypeSolidWorks = SOLIDWORKS
        LoginTypeCAXA = CAXA
        LoginTypeSolidEdge = SOLIDEDGE
        LoginTypeIdeas = IDEAS
        LoginTypeProtel = PROTEL
        LoginTypeInventor = INVENTOR
        LoginTypeCatia = CATIA
        LoginTypeOther = AUTOCAD + 17
        OtherPDM = LoginTypeOther
    End Enum


    ''' <summary>
    ''' osNormal is 0, meaning no flag is set; test the other states with And rather than equality,
    ''' since they can combine.
    ''' </summary>
    Public Enum ObjectStatusEnum
        osNormal = 0
        osReadOnly = 1      '只读
        osHidden = 2        '隐藏
        osFrozen = 4        '冻结
        osDiscarded = 8     '报废
        osTemp = 16
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
        adEditAdd = 2
        adEditDelete = 4
        ''' <summary>
        ''' The callers' names for the same four states: unchanged (also the browser's read-only
        ''' mode), modified, new, deleted.
        ''' </summary>
        None = adEditNone
        Browse = adEditNone
        em_none = adEditNone
        emReadFromDB = adEditNone
        ReadOnly_Renamed = adEditNone
        Modify = adEditInProgress
        Update = adEditInProgress
        emModify = adEditInProgress
        EditModeModified = adEditInProgress
        ADDNEW = adEditAdd
        Create = adEditAdd
        Insert = adEditAdd
        em_add = adEditAdd
        emInit = adEditAdd
        EditModeInsert = adEditAdd
        Delete = adEditDelete
        DEL = adEditDelete
        emDeleted = adEditDelete
        em_deleted = adEditDelete
        EditModeDeleted = adEditDelete
    End Enum

    Public Enum EncryptType
        TrippleDES = 0
        AES = 1
    End Enum

    Public Enum RouterSelectBranchModeEnum
        rsbInit = 0
        rsbStart = 1
        rsbComplete = 2
        rsbCancel = 3
    End Enum

    Public Enum StateTransAttrEnum
        attrStateTransNormal = 0
        attrStateTransUser = 1
        attrStateTransAuto = 2
    End Enum

    ''' <summary>
    ''' StandardVer is 0, the absence of every other bit, so Enum.HasFlag(StandardVer) is true for
    ''' any value; test it with equality instead.
    ''' </summary>
    Public Enum SystemClientConfig
        StandardVer = 0
        SjVer = 1
        BsVer = 2
        ZfjVer = 4
        NyVer = 8
        PgVer = 16
        CdfjVer = 32
        EqVer = 64
        NfljVer = 128
    End Enum
    Public Enum SystemFunctionConfig
        WorkFlow = 1    '流程模块
        Form = 2
        Technics = 4
        Project = 8     '项目
        Photo = 16
        Configure = 32
        View = 64
        Security = 128
        Part = 256
    End Enum
    ''' <summary>
    ''' All values are single bits, up to 65536, which is past the Short range, so keep combinations
    ''' in an Integer.
    ''' </summary>
    Public Enum AttrEnum
        attrpredefined = 1          '系统字段
        attrFrozen = 2              '只读
        attrKey = 4                 '关键字
        attrreadonly = 8
        attrAllowNull = 16          '是否可空
        attrHidden = 32             '隐藏字段
        attrPassword = 64
        attrCombox = 128
        attrdefaultvalue = 256      '默认值
        attrBrowserVisible = 512    '浏览
        attrimport = 1024           '导入
        attrPrdClsid = 2048
        attrgeneratecode = 4096 '继承属性，在类添加的时候，继承其父类的同名属性 
        attrgeneratetime = 8192 '按时生成属性,在类添加的时候，如果没有采用继承同名属性，那么需要按，特定规则予以生成（采用一定的单号等）
        attrgeneratechk = 16384
        attrMultiCombox = 32768 '多值下拉字段
        attrTypeMultiCombox = 65536 '多值下拉类型
    End Enum
    '浏览窗口选项
    Public Enum BrowserFormOptions
        optNoPopupMenu = 1          '表格中不显示右键菜单
        optNoOKCancelButton = 2     '不显示相应的定时按钮
        optNoMultiSelection = 4     '只能单选
        optShowModal = 8            '模式窗口
        optDblClose = 16
        IsModal = optShowModal
        IsDblClose = optDblClose
        ''' <summary>
        ''' The pickers of the workflow designer and of the submission read the chosen ids when
        ''' SelectObjects returns, so both are modal; the designer may pick several.
        ''' </summary>
        WorkFlow = optShowModal
        Ocloselist = optShowModal Or OpenObjOption.OOOmultipleSelect
        ShowIDDESCRIPTION = 64
        IsListViewShown = 128
    End Enum

    ''' <summary>
    ''' Bits that FrmBrowser reads from the same options value as BrowserFormOptions.
    ''' </summary>
    Public Enum OpenObjOption
        OOOdblEdit = BrowserFormOptions.optNoOKCancelButton
        OOOmultipleSelect = 32
    End Enum

    '定义文件的属性
    Public Structure pdmfileType
        Dim fileId As String         '文件类型; Primary Key
        Dim fileExt As String        '文件后缀
        Dim createSoft As String     '创建文件所需的系统名称
        Dim createSoftDir As String  '创建文件所需的系统路径
        Dim isAttach As Boolean      '是否在创建文件时作为附件上传数据库
        Dim viewOcx As String
        Dim viewSoft As String       '查看文件所需的系统名称
        Dim viewSoftDir As String    '查看文件所需的系统路径
        Dim attachView As String     '文件是否需要预览
        Dim viewocxAtt As String
        Dim plugViewSoftDir As String    '插件所需的目录
        Dim fileIco As String
    End Structure

    '定义屏蔽未定义的视图参数
    Public Structure CfgVarUnused
        Dim cfgGrpname As String
        Dim cfgvarid As String
        Dim cfgvarname As String
    End Structure
    '定义已屏蔽的视图参数
    Public Structure CfgVarused
        Dim cfgGrpname As String
        Dim cfgvarid As String
        Dim cfgvarname As String
    End Structure
    '字段自动附值
    Public Structure CfgVarvalue
        Dim cfgvarid As String
        Dim value As String
        Dim Code As String
        Dim used As Boolean
    End Structure

    '权限
    Public Structure RightsObj
        Dim ObjClassId As String
        Dim ObjClassName As String
        Dim ObjRight As Integer
    End Structure
    Public Structure RightsProp2
        Dim PropType As String
        Dim Prop As String
        Dim PropName As String
        Dim PropRight As Integer
        Dim PropId As String
        Dim PropValue As String
        Dim PropOperate As String
    End Structure
    ' 数据库
    Public Structure DatabaseServer
        Dim name As String
        Dim description As String
        Dim dbType As String
        Dim dbHost As String
        Dim dbName As String
        Dim dbUser As String
        Dim dbUserPassword As String
        Dim isCurrentUse As Boolean
        Dim isDefault As Boolean
    End Structure

    ' FTP服务器
    Public Structure FtpServer
        Dim name As String
        Dim description As String
        Dim ftpAddress As String
        Dim ftpPort As String
        Dim ftpUser As String
        Dim ftpUserPassword As String
        Dim isEncrypt As Boolean
        Dim ftpEncryptType As EncryptType
        Dim encryptKey As String
        Dim isAutoUpdate As Boolean
    End Structure

    '----------Wkf-----------
    Public Enum pdmWkfMetaStatus
        inpdmwkfrelation = 1 '1:关联状态，即该文档是在设计过程中
        inpdmwkfdesign = 2  '2:在goingflow状态,即该文档已经在工作流中了，如发布中、审批中等
        inpdmwkfReaded = 4  '4:已审签
        ''' <summary>
        ''' pdmworkspace.status of an object added to the workspace: checked out (frmworkspace:
        ''' 1 checked in, 2 checked out, 3 submitted).
        ''' </summary>
        InWorkspace = 2
    End Enum
    Public Enum pdmDocMetaStatus
        Inpdmdesign = 1 '1:还在设计状态，一般指已经关联到工作流，但是还没有分发
        InpdmWkfNoRead = 2 '2:分发:进入工作流，处于未读状态；不可读
        inpdmwkfReaded = 4 '审卷：正在对该文档处理（与工作流file中工作流状态相一致），读过后直到该对象能够对外生效，  
        inpdmeffected = 8 ' 定义:当一个文档对象定义为生效状态时，可以进入到nopdmeffectread状态 '
        inpdmforbiduse = 16 '作废
        pdmStatusCheckOut = Inpdmdesign
        pdmStatusInWork = Inpdmdesign
        Edit = Inpdmdesign
        Working = Inpdmdesign
        pdmIn = inpdmeffected
        STATUS_TYPE_CHECKIN = inpdmeffected
        pdmStatusTransfer = inpdmeffected
        pdmStatusForbid = inpdmforbiduse
    End Enum

    Public Structure WkfSigPsn
        Dim signStep As String
        Dim signPsn As String
        Dim signTime As String
        Dim signPath As String      '图片
        Dim signPostil As String    '批注
        Dim x1 As Double            '批注的数据；记录了左上角的x坐标
        Dim x2 As Double            '批注的数据；记录了左上角的y坐标；
        Dim y1 As Double            '批注的数据；记录了右下角的x坐标
        Dim y2 As Double            '批注的数据；记录了右下角的y坐标；
    End Structure
    Public Structure ObjAssociated
        Dim objAssociatedId As String
        Dim objAssociatedVer As String
        Dim objAssociatedName As String
        Dim objAssociatedType As String
    End Structure
    '----------------

    '----权限设置模块的权限管理----------（新重构的PDM客户端）
    Public Enum objAccessEnum
        objcreate = 1
        objview = 2
        objchange = 4
        objdelete = 8
        objcopy = 16
        objbroadcast = 32
        objwebaccess = 64
        objviewfolder = 128
        objdownload = 256
        objdisuse = 512
        objOutVer = 1024
        objnowkf = 2048
        objsetright = 4096
        '直接控制的权限
        objCreateOrder = 8192
        objViewOrder = 16384
        objModifyOrder = 32768
        objCopyOrder = 65536
        objDeleteOrder = 131072
        objLockOrder = 262144
        '其他模块对同一权限位的叫法 (FrmFolderSetRight, FrmObjectAccessRight)
        objcheckout = objchange
        objnoice = objbroadcast
        objfromhistory = objwebaccess
        objdwnload = objdownload
        objupgradecheckout = objOutVer
        objderictcheckin = objnowkf
    End Enum
    Public Structure pdmCouterType
        Dim counterId As String
        Dim counterPrefix As String
        Dim counterMax As String
        Dim counterRemark As String
        Dim isContinue As Integer
    End Structure
    ''***************************总的公共字典******************************************
    Public Structure pdmDict
        Dim dictOid As String
        Dim customerName As String
        Dim systemName As String
        Dim type As String
    End Structure
    ''***************************数据条件面板******************************************
    Public Structure AccessRight
        Dim Value As Short '值
        Dim Name As String '权限名称
        Dim tag As Object   '保存权限对应的"权限(值number)"
        '权限位 (FrmComponentAccessRight)
        Public Const Create As Integer = 1
        Public Const View As Integer = 2
        Public Const Update As Integer = 4
        Public Const CheckOut As Integer = 4
        Public Const Delete As Integer = 8
        Public Const Copy As Integer = 16
        Public Const Notify As Integer = 32
        Public Const SetStar As Integer = 64
        Public Const Fetch As Integer = 256
        Public Const Disuse As Integer = 512
        Public Const UpdateBaseLine As Integer = 1024
        Public Const DerictEffect As Integer = 2048
    End Structure
    '权限  ; 
    Public Structure AccessRepower
        Dim roleid As String
        Dim clsid As String '业务类名称或者数据类型
        Dim objrights As Integer '权限代码；用or 组成
    End Structure
    '数据
    Public Structure ProCol                 '数据条件面板 传粗去的列表；
        Dim PropId As String          '数据类型
        Dim PropValue As String     '数据类别；
    End Structure
    '该属性字段
    Public Structure PartProCol
        Dim propId As String        '属性字段标识
        Dim propvalue As String     '值
    End Structure

    Public Structure PdmDictionary
        Dim dictOid As String               '数据字典标识
        Dim partName As String              '件名数据字典
        Dim docName As String               '文件名数据字典
        Dim objOprate As String             '单位数据字典 
        Dim objDigit As String              '设置单位小数位数
    End Structure
    Public Structure ObjpropRights
        Dim PropType As String
        Dim PropId As String
        Dim PropValue As String
        Dim PropOperate As String
        Dim PropRight As Integer
    End Structure

    '----权限位：1 新建对象, 2 查看对象, 4 检出, 8 删除对象, 16 关联, 32 删除文件夹/通知, 64 新建文件夹/收藏,
    '128 查看文件夹, 256 下载, 512 修改文件夹/作废, 1024 升级检出, 2048 直接入库, 4096 权限设定, 8192 打印
    '(FrmFolderSetRight.GetRightName, FrmObjectAccessRight)
    Public Enum objPower
        create = 1
        view = 2
        del = 8
        broadcast = 32
        webaccess = 64
        download = 256
        nowkf = 2048
    End Enum
    Public Enum PDMRight
        Insert = 1
        View = 2
        DelFromRight = 8
        Relate = 16
        DownLoadFile = 256
    End Enum
    ''' <summary>
    ''' Approval guards viewing and CheckOutObj the integration's open, which answers with the
    ''' download message like PDMRightDefine.Open256.
    ''' </summary>
    Public Enum PermModel
        New1 = 1
        Approval = 2
        CheckOutObj = 256
    End Enum
    Public Enum LightConstant
        FOLDER_BROWSE = 128
    End Enum
    Public Enum efsRightType
        efsDocumentType = 2
    End Enum
    Public Enum EnumObjectRight
        READ = 2
        USER3 = 8192
    End Enum
    Public Enum PDMRightDefine
        Open256 = 256
    End Enum
    Public Enum PDMRightObject
        pdm_R_View = 2
    End Enum
    Public Enum EPDMObjectRight
        epdmView = 2
    End Enum
    Public Enum RigsterEum
        DOWNLOAD = 256
    End Enum
    Public Enum RightType
        DownLoadFiles = 256
    End Enum
    Public Enum EnumRight
        canRead = 2
        删除 = 8
        权限设定 = 4096
    End Enum
    Public Enum RightItem
        NewObject = 1
    End Enum
    ''' <summary>
    ''' Property rights are stored as one number each (FrmSetRight): 0 batch edit, 1 edit in a
    ''' workflow, 2 view.
    ''' </summary>
    Public Enum RoleRight
        ReadRight = 0
        Modify = 1
        Browse = 2
    End Enum
    Public Enum RightFlag
        CREATE_RIGHT = 0
        WRITE_RIGHT = 1
        DOWNLOAD_RIGHT = 256
    End Enum

    ''' <summary>
    ''' pdmworkspace.status in a workflow: 1 signed (no check-in), 3 active step (editable).
    ''' </summary>
    Public Enum CheckStates
        Unlocked = 1
        Committed = 2
        ToBeCheckIn = 3
    End Enum
    ''' <summary>
    ''' Bit of the pdmworkspace status that marks an object submitted to a workflow.
    ''' </summary>
    Public Enum PDM_CONST
        PDM_REVISE_CHECKOUT = 1
    End Enum

    ''' <summary>
    ''' Bits of a document type's attr, as DocDataType: 4 system/package, 32 external, 64 form
    ''' (its file is in the database).
    ''' </summary>
    Public Enum DocTypeAttr
        IsSystemDocType = DocDataType.isSysObj
        IsLibDocType = DocDataType.IsPutoutDoc
        CadOnly = DocDataType.isForm
        DataInDb = DocDataType.isForm
    End Enum
    Public Enum DocTypeTreePower
        SysDoc = DocDataType.isSysObj
        DocType = DocDataType.isForm
    End Enum
    ''' <summary>
    ''' Property attribute bits, as AttrEnum.
    ''' </summary>
    Public Enum EvvovoEnumAttribute
        IsPassword = AttrEnum.attrPassword
        IsOption = AttrEnum.attrCombox
        EcmsCode = AttrEnum.attrgeneratecode
        IsDateTime = AttrEnum.attrgeneratetime
        YesOrNo = AttrEnum.attrgeneratechk
        ExistSubTable = AttrEnum.attrMultiCombox
    End Enum
    Public Enum GermanAttribute
        IsSystem = AttrEnum.attrpredefined
        IsAlways = AttrEnum.attrFrozen
        IsPartMaterial = AttrEnum.attrKey
    End Enum

    ''' <summary>
    ''' Callers pass these where PDMFolder.InsertObj takes the version: a new part is version 1.
    ''' </summary>
    Public Enum OBJECT_TYPE
        OBJ_PART = 1
    End Enum
    Public Enum ObjectType
        Part = 1
    End Enum
    ''' <summary>
    ''' Area and Func are the group types of parttogroup (0 group, 1 function); general is used as
    ''' the version 1 of a new part.
    ''' </summary>
    Public Enum PartType
        Area = 0
        Func = 1
        general = 1
    End Enum
    Public Enum PDMObjectLevel
        Master = 0
    End Enum

    ''' <summary>
    ''' FrmFolderManage.FolderType: 0 data folders, 1 product, 2 personal, 3 project. OpenFolder and QueryFolder open the data folders
    ''' (root "d", titled TiTleKeyword) with PersonFolder.
    ''' </summary>
    Public Enum PDMFolderType
        PersonFolder = 0
        Approve = PersonFolder
        Workspace = PersonFolder
    End Enum
    ''' <summary>
    ''' FolderTree.FolderType 0 lists every folder.
    ''' </summary>
    Public Enum pdmProductFolderType
        All = 0
    End Enum
    ''' <summary>
    ''' Dictionary type of title-block names (FrmCreatePart: 3 title block, 2 BOM).
    ''' </summary>
    Public Enum DictType
        NonCls = 3
    End Enum
    ''' <summary>
    ''' Where the main window docks a content; the values are those of the docking State
    ''' (Floating, DockTop, DockBottom, ...).
    ''' </summary>
    Public Enum ContentZone
        ContentZoneDown = 2
    End Enum
    Public Enum WorkflowStepStatusEnum
        eitWaitCommence = 0
    End Enum

End Module
