namespace Library
{
    /// <summary>
    /// 监测类型
    /// </summary>
    public enum EnumMonitorType
    {
        /// <summary>
        /// Explicit numbers are the members' integer values. ToString() returns the Chinese name.
        /// </summary>
        站点 = 0,
        元素 = 1
    }

    /// <summary>
    /// 资料档案显示方式
    /// </summary>
    public enum EnumStationKind
    {
        Note = 0,                   //节点
        Station = 1,                //站点
        ALL = 2,                    //齐全
        Element = 3,                //元素
        Video = 4,                  //视频点
        MutiElement = 5             //多元素点
    }

    /// <summary>
    /// 节点类型
    /// </summary>
    public enum EnumStation
    {
        节点 = 0,
        站点 = 1
    }

    /// <summary>
    /// 集中预警报警级别
    /// </summary>
    public enum EnumAlarmLevel
    {
        未定义 = 0,                 //未定义
        一般 = 1,               //一般
        重要 = 2,               //重要
        紧急 = 3                //紧急
    }
    
    /// <summary>
    /// 图片类型
    /// </summary>
    public enum EnumPicType
    {
        /// <summary>
        /// Numbering starts at 1, so default(EnumPicType) is 0 and matches no member.
        /// </summary>
        Common = 1,
        Product = 2
    }

    /// <summary>
    /// 上传结果
    /// </summary>
    public enum EnumUpLoadErr
    {
        /// <summary>
        /// Failure is 0, so an unset value reads as 上传失败.
        /// </summary>
        上传失败 = 0,
        文件格式错误 = 1,
        文件过大 = 2,
        图片地址不正确 = 3,
        生成错误 = 4,
        生成缩略图错误 = 5,
        生成成功 = 6
    }

    /// <summary>
    /// 管理员类型
    /// </summary>
    public enum EnumUsersType
    {
        /// <summary>
        /// Same members and values as EnumMemberType.
        /// </summary>
        Member = 0,
        Admin = 1
    }

    /// <summary>
    /// 会员类型
    /// </summary>
    public enum EnumMemberType
    {
        Member = 0,
        Admin = 1
    }

    /// <summary>
    /// 权限类型
    /// </summary>
    public enum EnumRightType
    {
        No = 0,
        ReadOnly = 1,
        All = 2
    }

    /// <summary>
    /// 输入控件类型
    /// </summary>
    public enum EnumInputType
    {
        Hidden = 0,
        Text = 1,
        Select = 2,
        Radio = 3,
        Label = 4
    }


    /// <summary>
    /// 区域关系类型
    /// </summary>
    public enum EnumGovType
    {
        按人员 = 0,
        按部门 = 1
    }

    /// <summary>
    /// 站点状态枚举
    /// </summary>
    public enum EnumStationState
    {
        正常 = 0,
        断开 = 1,
        未知    = 2
    }                               //站点状态（用于站点状态监测类）

    /// <summary>
    /// Starts at 1, so 0 is no member.
    /// </summary>
    public enum EnumBreviary
    {
        /// <summary>
        /// 全时间段的平均值
        /// </summary>
        Breviary = 1,
        /// <summary>
        /// 全时间段的数值总和
        /// </summary>
        SumBreviary = 2
    }

    /// <summary>
    /// 查询时间差型
    /// </summary>
    public enum EnumStatic
    {
        /// <summary>
        /// 分钟
        /// </summary>
        Minute,
        /// <summary>
        /// 小时
        /// </summary>
        Hour,
        /// <summary>
        /// 天
        /// </summary>
        Day,
        /// <summary>
        /// 月
        /// </summary>
        Month
    }



    /// <summary>
    /// 统计报表类型（按站点、按元素）
    /// </summary>
    public enum EnumAnalyse
    {
        按站点 = 0,
        按元素 = 1
    }                               //统计报表类型（按站点、按元素）

    /// <summary>
    /// 报表类型（报警类、历史数据类）
    /// </summary>
    public enum EnumReport
    {
        报警 = 0,
        历史 = 1
    }                               //报表类型（报警类、历史数据类）

    /// <summary>
    /// 统计方式（全部、10分均值、时均值、日均值）
    /// </summary>
    public enum EnumStaticsModel
    {
        全部 = 0,
        十分均值 = 1,
        时均值 = 2,
        日均值 = 3
    }                   //查询统计方式（全部、10分均值、时均值、日均值）

    /// <summary>
    /// 具体报表类型
    /// </summary>
    public enum EnumReports
    {
        报警明细 = 0,
        历史数据 = 1,
        报警数值 = 2,
        明细列表 = 3,
        频次统计 = 4,
        历史明细列表 = 5,
        数据统计 = 6,
        综合报表 = 7,
        操作日志 = 8
    }

    /// <summary>
    /// Winform通讯用消息状态标志
    /// </summary>
    public enum EnumSN
    {
        设置现场机 = 1012,
        操作执行结果 = 9012
    }

    public enum EnumControlType
    {
        端口 = 0,
        元素 = 1
    }

    /// <summary>
    /// Starts at 1, so an unset value matches no element type.
    /// </summary>
    public enum EnumElementsType
    {
        污水 = 1,
        废气 = 2,
        噪声 = 3,
        固废 = 4,
        动环 = 5
    }                  //报警元素类型

    /// <summary>
    /// 报表导出类型
    /// </summary>
    public enum EnumExportType
    {
        Excel = 0,
        PDF = 1
    }

    #region 声光
    /// <summary>
    /// 控制器布撤防标记
    /// </summary>
    public enum EnumSet
    {
        布防 = 0,
        撤防 = 1
    }         

    /// <summary>
    /// 集中预警报警时间窗口类型
    /// </summary>
    public enum EnumAlarmSplit
    {
        /// <summary>
        /// Values are minutes: _1小时 is 60 and _24小时 is 1440. The underscore lets names start with a
        /// digit, and ToString() keeps it.
        /// </summary>
        _15分钟 = 15,
        _30分钟 = 30,
        _45分钟 = 45,
        _1小时 = 60,
        _2小时 = 120,
        _4小时 = 240,
        _6小时 = 360,
        _12小时 = 720,
        _24小时 = 1440,
    }

    /// <summary>
    /// 报警类型
    /// </summary>
    public enum EnumAlarmType
    {
        次数 = 0,
        延时 = 1
    }

    /// <summary>
    /// 报警单位
    /// </summary>
    public enum EnumAlarmUnit
    {
        次=0,
        秒=1
    }

    /// <summary>
    /// 集中报警数据类型
    /// </summary>
    public enum EnumAlarm
    {
        /// <summary>
        /// 正常 is 0, so an unset EnumAlarm reads as normal.
        /// </summary>
        正常 = 0,
        报警转正常 = 1,
        部分撤防 = 2,
        网络异常 = 3,
        报警 = 4,
        持续报警 = 5,
        撤防 = 6
    }          

    /// <summary>
    /// 报警处理类型
    /// </summary>
    public enum EnumDealType
    {
        撤防 = 0,
        修改 = 1
    }

    /// <summary>
    /// 声光数据类型
    /// </summary>
    public enum EnumSignals
    {
        //开关量
        开关量 = 0,
        //模拟量
        模拟量 = 15
    }

    /// <summary>
    /// 开关量状态
    /// </summary>
    public enum EnumDoorState
    {
        关 = 0,
        开 = 1
    }
    /// <summary>
    /// 门禁状态
    /// </summary>
    public enum EnumDoorFlag
    {
        掉线 = 0,
        在线 = 1,
        有人进入 = 2
    }

    /// <summary>
    /// 集中报警报警报警种类
    /// </summary>
    public enum EnumAlarmWay1
    {
        /// <summary>
        /// Same channels as EnumAlarmWay but numbered differently: 邮件 is 2 here and 1 there.
        /// Casting between the two does not carry the channel across.
        /// </summary>
        短信报警 = 0,
        语音报警 = 1,
        邮件报警 = 2
    }

    /// <summary>
    /// 集中报警报警方式选择
    /// </summary>
    public enum EnumAlarmWay
    {
        短信 = 0,
        邮件 = 1,
        声光 = 2,
        语音 = 3
    }


    /// <summary>
    /// 集中报警报警颜色
    /// </summary>
    public enum EnumAlarmColor
    {
        /// <summary>
        /// The underscore makes names like _00A150 valid identifiers, and ToString() keeps it.
        /// </summary>
        _F1CDCD = 0,
        _00A150 = 1,
        _D8AA61 = 2,
        _EE3616 = 3
    }

    /// <summary>
    /// 展示图表类型类型
    /// </summary>
    public enum EnumChartType
    {
        线性图 = 0,
        柱状图 = 1,
        饼图 = 2
    }
    #endregion
    /// <summary>
    /// 消息类型
    /// </summary>
    public enum EnumMsgType
    {
        常规 = 0,
        门禁 = 1,
        配置表 = 2,
        报警联动 = 3
    }
    /// <summary>
    /// 视频类型(本系统只兼容海康威视)
    /// </summary>
    public enum EnumVideoType
    {
        /// <summary>
        /// The only member is 1, so default(EnumVideoType) is 0 and matches none.
        /// </summary>
        海康威视 = 1
    }

    /// <summary>
    /// 方向
    /// </summary>
    public enum EnumPosition
    {
        左 = 0,
        下 = 1,
        右 = 2,
        上 = 3,
        中 = 4
    }

    /// <summary>
    /// 星期
    /// </summary>
    public enum EnumWeekDay
    {
        每天 = -1,
        /// <summary>
        /// 周日 to 周六 use the same numbers as System.DayOfWeek. 每天 (-1) has no counterpart there.
        /// </summary>
        周日 = 0,
        周一 = 1,
        周二 = 2,
        周三 = 3,
        周四 = 4,
        周五 = 5,
        周六 = 6
    }

    public enum EnumViewType
    {
        ShowBox = 0,        //直接Response.Write
        RContent = 1,       //Response.Content.Write
        IRreame = 2         //向IFrame输出 
    }

    /// <summary>
    /// 地图控制器
    /// </summary>
    public enum EnumMap
    {
        首页 = 10,
        动力环境 = 1001,
        主页 = 100101,
        集中预警 = 100102,
        视频控制 = 100103,
        网络状态 = 100104,
        坐标管理 = 100105
    }

    /// <summary>
    /// Value type: assignment copies it, and the default has Source null and RowCount 0.
    /// </summary>
    public struct PrintRow
    {
        public string Source;
        public int RowCount;
    }



    public enum EnumModeType
    {
        /// <summary>
        /// Starts at 1, so 0 is no member.
        /// </summary>
        状态1 = 1,
        状态2 = 2,
        模式 = 3,
        控制校准 = 4,
        其他 = 5
    }



}
