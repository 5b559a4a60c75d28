''' <summary>
''' Loads the fixed list of database column names into the shared dbFields array so that each name
''' sits at a known numeric index, logging when the load starts and when it finishes. A second
''' loader writes a single entry into tempFields. Both report success by returning True, and neither
''' has a path that returns anything else.
''' </summary>
Module modDBTables
    ''' <summary>
    ''' Has no As clause, so it returns Object and the final True is boxed. dbFields must already
    ''' have an upper bound of at least 121 before this runs. Otherwise the first store past that
    ''' bound throws IndexOutOfRangeException, and the Finished line is never logged.
    ''' </summary>
    Function loadDBFields()
        writeDebug("modDBTables : loadDBFields -> Started", True)

        ' The array position is the only link between a number and its column name here, so
        ' dbFields(10) always holds "COL_CALL". Inserting a name in the middle of this list would
        ' shift the index of every name after it.
        dbFields(0) = "COL_ADDRESS"
        dbFields(1) = "COL_AGE"
        dbFields(2) = "COL_A_INDEX"
        dbFields(3) = "COL_ANT_AZ"
        dbFields(4) = "COL_ANT_EL"
        dbFields(5) = "COL_ANT_PATH"
        dbFields(6) = "COL_ARRL_SECT"
        dbFields(7) = "COL_BAND"
        dbFields(8) = "COL_BAND_RX"
        dbFields(9) = "COL_BIOGRAPHY"
        dbFields(10) = "COL_CALL"
        dbFields(11) = "COL_CHECK"
        dbFields(12) = "COL_CLASS"
        dbFields(13) = "COL_CNTY"
        dbFields(14) = "COL_COMMENT"
        dbFields(15) = "COL_CONT"
        dbFields(16) = "COL_CONTACTED_OP"
        dbFields(17) = "COL_CONTEST_ID"
        dbFields(18) = "COL_COUNTRY"
        dbFields(19) = "COL_CQZ"
        dbFields(20) = "COL_DISTANCE"
        dbFields(21) = "COL_DXCC"
        dbFields(22) = "COL_EMAIL"
        dbFields(23) = "COL_EQ_CALL"
        dbFields(24) = "COL_EQSL_QSLRDATE"
        dbFields(25) = "COL_EQSL_QSLSDATE"
        dbFields(26) = "COL_EQSL_QSL_RCVD"
        dbFields(27) = "COL_EQSL_QSL_SENT"
        dbFields(28) = "COL_EQSL_STATUS"
        dbFields(29) = "COL_FORCE_INIT"
        dbFields(30) = "COL_FREQ"
        dbFields(31) = "COL_FREQ_RX"
        dbFields(32) = "COL_GRIDSQUARE"
        dbFields(33) = "COL_HEADING"
        dbFields(34) = "COL_IOTA"
        dbFields(35) = "COL_ITUZ"
        dbFields(36) = "COL_K_INDEX"
        dbFields(37) = "COL_LAT"
        dbFields(38) = "COL_LON"
        dbFields(39) = "COL_LOTW_QSLRDATE"
        dbFields(40) = "COL_LOTW_QSLSDATE"
        dbFields(41) = "COL_LOTW_QSL_RCVD"
        dbFields(42) = "COL_LOTW_QSL_SENT"
        dbFields(43) = "COL_LOTW_STATUS"
        dbFields(44) = "COL_MAX_BURSTS"
        dbFields(45) = "COL_MODE"
        dbFields(46) = "COL_MS_SHOWER"
        dbFields(47) = "COL_MY_CITY"
        dbFields(48) = "COL_MY_CNTY"
        dbFields(49) = "COL_MY_COUNTRY"
        dbFields(50) = "COL_MY_CQ_ZONE"
        dbFields(51) = "COL_MY_GRIDSQUARE"
        dbFields(52) = "COL_MY_IOTA"
        dbFields(53) = "COL_MY_ITU_ZONE"
        dbFields(54) = "COL_MY_LAT"
        dbFields(55) = "COL_MY_LON"
        dbFields(56) = "COL_MY_NAME"
        dbFields(57) = "COL_MY_POSTAL_CODE"
        dbFields(58) = "COL_MY_RIG"
        dbFields(59) = "COL_MY_SIG"
        dbFields(60) = "COL_MY_SIG_INFO"
        dbFields(61) = "COL_MY_STATE"
        dbFields(62) = "COL_MY_STREET"
        dbFields(63) = "COL_NAME"
        dbFields(64) = "COL_NOTES"
        dbFields(65) = "COL_NR_BURSTS"
        dbFields(66) = "COL_NR_PINGS"
        dbFields(67) = "COL_OPERATOR"
        dbFields(68) = "COL_OWNER_CALLSIGN"
        dbFields(69) = "COL_PFX"
        dbFields(70) = "COL_PRECEDENCE"
        dbFields(71) = "COL_PROP_MODE"
        dbFields(72) = "COL_PUBLIC_KEY"
        dbFields(73) = "COL_QSL_MSG"
        dbFields(74) = "COL_QSLRDATE"
        dbFields(75) = "COL_QSLSDATE"
        dbFields(76) = "COL_QSL_RCVD"
        dbFields(77) = "COL_QSL_RCVD_VIA"
        dbFields(78) = "COL_QSL_SENT"
        dbFields(79) = "COL_QSL_SENT_VIA"
        dbFields(80) = "COL_QSL_VIA"
        dbFields(81) = "COL_QSO_COMPLETE"
        dbFields(82) = "COL_QSO_DATE"
        dbFields(83) = "COL_QSO_RANDOM"
        dbFields(84) = "COL_QTH"
        dbFields(85) = "COL_RIG"
        dbFields(86) = "COL_RST_RCVD"
        dbFields(87) = "COL_RST_SENT"
        dbFields(88) = "COL_RX_PWR"
        dbFields(89) = "COL_SAT_MODE"
        dbFields(90) = "COL_SAT_NAME"
        dbFields(91) = "COL_SFI"
        dbFields(92) = "COL_SIG"
        dbFields(93) = "COL_SIG_INFO"
        dbFields(94) = "COL_SRX"
        dbFields(95) = "COL_SRX_STRING"
        dbFields(96) = "COL_STATE"
        dbFields(97) = "COL_STATION_CALLSIGN"
        dbFields(98) = "COL_STX"
        dbFields(99) = "COL_STX_STRING"
        ' Indexes 106 to 115 hold USER_DEFINED_0 to USER_DEFINED_9, and 116 to 121 are placed
        ' after them. Adding new names at the end, as these were, leaves every earlier index
        ' unchanged.
        dbFields(100) = "COL_SWL"
        dbFields(101) = "COL_TEN_TEN"
        dbFields(102) = "COL_TIME_OFF"
        dbFields(103) = "COL_TIME_ON"
        dbFields(104) = "COL_TX_PWR"
        dbFields(105) = "COL_WEB"
        dbFields(106) = "COL_USER_DEFINED_0"
        dbFields(107) = "COL_USER_DEFINED_1"
        dbFields(108) = "COL_USER_DEFINED_2"
        dbFields(109) = "COL_USER_DEFINED_3"
        dbFields(110) = "COL_USER_DEFINED_4"
        dbFields(111) = "COL_USER_DEFINED_5"
        dbFields(112) = "COL_USER_DEFINED_6"
        dbFields(113) = "COL_USER_DEFINED_7"
        dbFields(114) = "COL_USER_DEFINED_8"
        dbFields(115) = "COL_USER_DEFINED_9"
        dbFields(116) = "COL_CREDIT_GRANTED"
        dbFields(117) = "COL_CREDIT_SUBMITTED"
        dbFields(118) = "COL_FISTS"
        dbFields(119) = "COL_FISTS_CC"
        dbFields(120) = "COL_MY_FISTS"
        dbFields(121) = "COL_SKCC"

        ' Reached only after all 122 stores, indexes 0 to 121, have succeeded. A log that shows
        ' Started with no Finished therefore means an assignment above threw.
        writeDebug("modDBTables : loadDBFields -> Finished", True)
        ' The result is True on every path, so a caller can never see a failure value from this
        ' function. An exception is the only way a failed load shows up.
        Return True
    End Function

    ''' <summary>
    ''' Assigns only index 0 of tempFields and then returns True, as Object, with the same
    ''' unconditional success as loadDBFields. tempFields must have at least one element, or this
    ''' assignment throws.
    ''' </summary>
    Function loadDXLabFields()
        tempFields(0) = ""

        Return True
    End Function

End Module
