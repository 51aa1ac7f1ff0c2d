namespace BRATEZA.GlobalSettings
{
    /// <summary>
    /// Values are explicit. CUtility reads DBType, Audit, ConnectionString and SQLDatabaseName
    /// through CGlobalSettings.GetFolderValue.
    /// </summary>
    public enum FolderType
    {
        Database = 0, Audit = 1, Resources = 2,
        IconName = 3, ResourceManager = 4,
        Version = 5, PropertyPageColors = 6, RPSPath = 7,
        InstallPath = 8, DBType = 9, ConnectionString = 10,
        SQLDatabaseName = 11, SQLUserName = 12, SQLPassword = 13, Developer=14,
        HELP = 15, ERRORFOLDER = 16, PANELPREFAB = 17, GetRPSToolPath = 18
    };
    /// <summary>
    /// Starts at 1, so 0, the default of an unset field, is not a member.
    /// </summary>
    public enum PanelFamilyType
    {
        Step1 = 1, Step2 = 2, Step3 = 3, Step4 = 4
    };

    /// <summary>
    /// Also starts at 1, so 0 is not a member.
    /// </summary>
    public enum ItemType
    {
        Users = 1, Skeds = 2, Points = 3
    };

    /// <summary>
    /// Numbers must stay stable, because CreateUOMRegistry compares a stored number with
    /// (short)pnlEZ300. Unnumbered members count on from the previous one, so pnl2212 is 21 and
    /// pnlEZ300 is 59. Inserting a member shifts every later number up to the next pinned value.
    /// </summary>
    public enum PanelTypes 
    { pnl9412 = 1,
        pnl9112 = 2,
        pnl7412 = 3,
        pnl7212 = 4,
        pnl5800 = 5,
        pnl5900 = 6,
        pnl7024 = 7,
        pnl6412 = 8,
        pnl8112G2 = 9,
        pnl9400 = 10,
        pnl8112E1 = 11,
        pnl8112E = 12,
        pnl8112F = 13,
        pnl8112G = 14,
        pnl8112G1 = 15,
        pnl8112A = 16,
        pnl9112B1 = 17,
        pnl7212B1 = 18,
        pnl7400 = 19,
        pnl7512 = 20,
        pnl2212, //2212XiV4
        pnl2112, //2112XiV4
        pnl2012, //2012XiV4
        pnl7240, //7240XiV4
        pnl7240_teltavio, //7240XiV4
        pnl4412, //4412EN
        pnl3412, //3412EN
        pnl7220, //7220XiV4
        pnl7210, //7210XiV4
        pnl7240_spa, //UL\Spain\7240XiV4
        pnl7240_hun, //EU\Hungary\7240XiV4
        pnl7240_uk, // UL\UK\7240XiV4
        pnl7240_spa_2, //7240XiV4
        pnl7220_spa_2, //7220XiV4
        pnl7240_swe, //7240XiV4
        pnl7240_nor, //7240XiV4
        pnl9512G,	// 9512G
        pnl7512G,	// 7512G 
        pnl7312G,   // 7312G 
        pnl7240_aus,    //7240XiV4
        pnl7240_exp,    //7240XiV4
        pnl7240_csc,      //7240XiV4 CSC
        pnl7240_exp_v2, //7240XiV4 EXP_V2
        pnl7240_swe_v2, //7240XiV4 SWE_V2
        pnl7240_uk_v2,  //7240XiV4 UL_UK_V2
        pnl7220_exp_v2, //7220 XiV4 EXP_V2
        pnl7220_uk_v2,  //7220 XiV4 UL_UK_V2
        pnlMagicPanel,	//Magic Panel
        pnl9412GV2, //9412GV2
        pnl7412GV2, //7412GV2
        pnl7212GV2, //7212GV2
        pnl7220_swe_v2, //7220 XiV4 SWE_V2
        pnlFPD_7024, //FPD7024
        pnl7220_FRA_v2,	// New Panel: 7220 XiV4 - FRA
        pnl7240_FRA_v2,	// New Panel: 7240 XiV4 - FRA


        pnlEZ200,		// EZ Series V2
        pnl6112,		// EZ Series V2 - 6112
        pnl4112,		// EZ Series V2 - 4112
        pnlEZ300,       // EZ Series V2+

         /// <summary>
         /// Pinned at 63, leaving 60 to 62 unused. The members below count on to pnlB3512_V2 at 81,
         /// so new types go after it.
         /// </summary>
         pnl9412GV3 = 63, //9412 GV3
        pnl7412GV3, //7412 GV3
        pnl7212GV3,	 		//7212 GV3

        pnl9412GV3_8_1,			//9412GV3 8.1 FireWire (version greater than 1.05.0000)
        pnl7412GV3_8_1,			//7412GV3 8.1 FireWire (version greater than 1.05.0000)
        pnl7212GV3_8_1,			//7212GV3 8.1 FireWire (version greater than 1.05.0000)

        pnl9412GV4,			//9412GV4
        pnl7412GV4,			//7412GV4
        pnl7212GV4,			//7212GV4

        pnl9412GV4_V2,      //9412GV4_V2
        pnl7412GV4_V2,      //7412GV4_V2
        
        pnlB5512,           //B5512 
		pnlB4512,
		pnlB3512,
		pnlB9512,
		pnlB8512,

		pnlB5512_V2,
		pnlB4512_V2,
		pnlB3512_V2
    };

}
