using System;
using System.Drawing;
using System.Windows.Forms;

public sealed partial class MainForm : System.Windows.Forms.Form
{
	#region Windows Form Designer generated code
	// The controls get their texts from the string table when the language is loaded
	// (HandleLoadClick), so no text is set here.
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.Button aboutButton;
	private System.Windows.Forms.Button aboutInfoButton;
	private System.Windows.Forms.Button addButton;
	private System.Windows.Forms.Button addCountLimitButton;
	private System.Windows.Forms.Button addEntryButton;
	private System.Windows.Forms.Button addFilesButton;
	private System.Windows.Forms.Button addItemButton;
	private System.Windows.Forms.Button addScreenSizeButton;
	private System.Windows.Forms.Button ask;
	private System.Windows.Forms.Button auu;
	private System.Windows.Forms.Button auxiliaryButton;
	private System.Windows.Forms.Button btnAction;
	private System.Windows.Forms.Button btnCancel;
	private System.Windows.Forms.Button btnOptionBrowse;
	private System.Windows.Forms.Button btnPatchBrowse;
	private System.Windows.Forms.Button btnPatchLoad;
	private System.Windows.Forms.Button btnUseDefault;
	private System.Windows.Forms.Button burnButton;
	private System.Windows.Forms.Button checkAllButton;
	private System.Windows.Forms.Button checkAllNodesButton;
	private System.Windows.Forms.Button checkAllTasksButton;
	private System.Windows.Forms.Button chooseItemsButton;
	private System.Windows.Forms.Button collapseFeaturesButton;
	private System.Windows.Forms.Button collapseNodesButton;
	private System.Windows.Forms.Button compAddButton;
	private System.Windows.Forms.Button compRemoveButton;
	private System.Windows.Forms.Button customizationsAddButton;
	private System.Windows.Forms.Button customizationsRemoveButton;
	private System.Windows.Forms.Button editEntryButton;
	private System.Windows.Forms.Button editOptionsButton;
	private System.Windows.Forms.Button editPathsButton;
	private System.Windows.Forms.Button expandFeaturesButton;
	private System.Windows.Forms.Button expandNodesButton;
	private System.Windows.Forms.Button extraButton;
	private System.Windows.Forms.Button helpButton;
	private System.Windows.Forms.Button homepageButton;
	private System.Windows.Forms.Button importButton;
	private System.Windows.Forms.Button infoButton;
	private System.Windows.Forms.Button integrationAddonsAdd;
	private System.Windows.Forms.Button integrationAddonsRemove;
	private System.Windows.Forms.Button invertFeaturesButton;
	private System.Windows.Forms.Button invertNodesButton;
	private System.Windows.Forms.Button loadFileButton;
	private System.Windows.Forms.Button loadLogButton;
	private System.Windows.Forms.Button moveDownButton;
	private System.Windows.Forms.Button moveUpButton;
	private System.Windows.Forms.Button optionsButton;
	private System.Windows.Forms.Button pagePanelHideButton;
	private System.Windows.Forms.Button presetActionButton;
	private System.Windows.Forms.Button presetButton;
	private System.Windows.Forms.Button propertiesButton;
	private System.Windows.Forms.Button recommendedButton;
	private System.Windows.Forms.Button refreshSectionButton;
	private System.Windows.Forms.Button reloadButton;
	private System.Windows.Forms.Button reloadOptionsButton;
	private System.Windows.Forms.Button removeEntryButton;
	private System.Windows.Forms.Button removeItemButton;
	private System.Windows.Forms.Button renameButton;
	private System.Windows.Forms.Button scanFolderButton;
	private System.Windows.Forms.Button searchButton;
	private System.Windows.Forms.Button settingsButton;
	private System.Windows.Forms.Button syncTreeButton;
	private System.Windows.Forms.Button trayButton;
	private System.Windows.Forms.Button uncheckAllButton;
	private System.Windows.Forms.Button uncheckAllNodesButton;
	private System.Windows.Forms.Button uncheckAllTasksButton;
	private System.Windows.Forms.Button updateButton;
	private System.Windows.Forms.CheckBox aue;
	private System.Windows.Forms.CheckBox auh;
	private System.Windows.Forms.CheckBox aui;
	private System.Windows.Forms.CheckBox auj;
	private System.Windows.Forms.CheckBox auk;
	private System.Windows.Forms.CheckBox autoCheckBox;
	private System.Windows.Forms.CheckBox autologonCheckBox;
	private System.Windows.Forms.CheckBox autologonModeCheckBox;
	private System.Windows.Forms.CheckBox avz;
	private System.Windows.Forms.CheckBox awv;
	private System.Windows.Forms.CheckBox axd;
	private System.Windows.Forms.CheckBox axe;
	private System.Windows.Forms.CheckBox ayo;
	private System.Windows.Forms.CheckBox baz;
	private System.Windows.Forms.CheckBox bbx;
	private System.Windows.Forms.CheckBox bby;
	private System.Windows.Forms.CheckBox bcg;
	private System.Windows.Forms.CheckBox bew;
	private System.Windows.Forms.CheckBox bim;
	private System.Windows.Forms.CheckBox biv;
	private System.Windows.Forms.CheckBox cbxAddFiles;
	private System.Windows.Forms.CheckBox cbxSysprep;
	private System.Windows.Forms.CheckBox chExtraFlag;
	private System.Windows.Forms.CheckBox chExtraValue;
	private System.Windows.Forms.CheckBox chForceLanguage;
	private System.Windows.Forms.CheckBox chInstallCustom;
	private System.Windows.Forms.CheckBox chkAddonsV;
	private System.Windows.Forms.CheckBox chkBootImage;
	private System.Windows.Forms.CheckBox chkComponents;
	private System.Windows.Forms.CheckBox chkExtra;
	private System.Windows.Forms.CheckBox chkFileCheck;
	private System.Windows.Forms.CheckBox chkFormatOption;
	private System.Windows.Forms.CheckBox chkIntegrate;
	private System.Windows.Forms.CheckBox chkMakeIso;
	private System.Windows.Forms.CheckBox chkOptions;
	private System.Windows.Forms.CheckBox chkSettings;
	private System.Windows.Forms.CheckBox chkShowAll;
	private System.Windows.Forms.CheckBox chkSkip;
	private System.Windows.Forms.CheckBox chkTweaks;
	private System.Windows.Forms.CheckBox chkUnattended;
	private System.Windows.Forms.CheckBox chkVerify;
	private System.Windows.Forms.CheckBox chMiscA;
	private System.Windows.Forms.CheckBox chMiscB;
	private System.Windows.Forms.CheckBox chMiscOption;
	private System.Windows.Forms.CheckBox chOutUsrO;
	private System.Windows.Forms.CheckBox chStOk;
	private System.Windows.Forms.CheckBox chSysAPC;
	private System.Windows.Forms.CheckBox chSysCopySrcBefo;
	private System.Windows.Forms.CheckBox chSysDrv;
	private System.Windows.Forms.CheckBox chSysIAPatch;
	private System.Windows.Forms.CheckBox chSysInte;
	private System.Windows.Forms.CheckBox chSysMSS;
	private System.Windows.Forms.CheckBox chSysPatch;
	private System.Windows.Forms.CheckBox chSysRPers;
	private System.Windows.Forms.CheckBox chSysRSrc;
	private System.Windows.Forms.CheckBox chTargetISO;
	private System.Windows.Forms.CheckBox ckShowPasswords;
	private System.Windows.Forms.CheckBox compHidePass;
	private System.Windows.Forms.CheckBox componentopDownloadChkbox;
	private System.Windows.Forms.CheckBox componentopEssentialChkbox;
	private System.Windows.Forms.CheckBox componentopInitializeChkbox;
	private System.Windows.Forms.CheckBox discOptionCheck1;
	private System.Windows.Forms.CheckBox discOptionCheck2;
	private System.Windows.Forms.CheckBox discOptionCheck3;
	private System.Windows.Forms.CheckBox enableCheck;
	private System.Windows.Forms.CheckBox firstOptionCheck;
	private System.Windows.Forms.CheckBox firstSettingCheck;
	private System.Windows.Forms.CheckBox nativeCheckBox1;
	private System.Windows.Forms.CheckBox nativeCheckBox2;
	private System.Windows.Forms.CheckBox nativeCheckBox3;
	private System.Windows.Forms.CheckBox nativeCheckBox4;
	private System.Windows.Forms.CheckBox nativeCheckBox5;
	private System.Windows.Forms.CheckBox nativeCheckBox6;
	private System.Windows.Forms.CheckBox nativeCheckBox7;
	private System.Windows.Forms.CheckBox nativeCheckBox8;
	private System.Windows.Forms.CheckBox nativeCheckBox9;
	private System.Windows.Forms.CheckBox optionCheckBox;
	private System.Windows.Forms.CheckBox quickEraseCheckBox;
	private System.Windows.Forms.CheckBox rkclcCLHives;
	private System.Windows.Forms.CheckBox rkclcCUHives;
	private System.Windows.Forms.CheckBox rkclcDefHives;
	private System.Windows.Forms.CheckBox rkclcHALHives;
	private System.Windows.Forms.CheckBox rkclcLMHives;
	private System.Windows.Forms.CheckBox rkclcOEMInfo;
	private System.Windows.Forms.CheckBox rkclcRSOP;
	private System.Windows.Forms.CheckBox rkclcUSHives;
	private System.Windows.Forms.CheckBox searchOptionCheck;
	private System.Windows.Forms.CheckBox secondOptionCheck;
	private System.Windows.Forms.CheckBox secondSettingCheck;
	private System.Windows.Forms.CheckBox taskCheck1;
	private System.Windows.Forms.CheckBox taskCheck2;
	private System.Windows.Forms.CheckBox taskCheck3;
	private System.Windows.Forms.CheckBox taskCheck4;
	private System.Windows.Forms.CheckBox taskCheck5;
	private System.Windows.Forms.CheckBox taskCheck6;
	private System.Windows.Forms.CheckBox taskCheck7;
	private System.Windows.Forms.CheckBox taskCheck8;
	private System.Windows.Forms.CheckBox taskCheck9;
	private System.Windows.Forms.CheckBox testWriteCheckBox;
	private System.Windows.Forms.CheckBox unattendCheckBox1;
	private System.Windows.Forms.CheckBox unattendCheckBox10;
	private System.Windows.Forms.CheckBox unattendCheckBox11;
	private System.Windows.Forms.CheckBox unattendCheckBox2;
	private System.Windows.Forms.CheckBox unattendCheckBox3;
	private System.Windows.Forms.CheckBox unattendCheckBox4;
	private System.Windows.Forms.CheckBox unattendCheckBox5;
	private System.Windows.Forms.CheckBox unattendCheckBox6;
	private System.Windows.Forms.CheckBox unattendCheckBox7;
	private System.Windows.Forms.CheckBox unattendCheckBox8;
	private System.Windows.Forms.CheckBox unattendCheckBox9;
	private System.Windows.Forms.ColumnHeader detailsColumn;
	private System.Windows.Forms.ColumnHeader packageNameColumn;
	private System.Windows.Forms.ComboBox atc;
	private System.Windows.Forms.ComboBox ate;
	private System.Windows.Forms.ComboBox atg;
	private System.Windows.Forms.ComboBox aud;
	private System.Windows.Forms.ComboBox autologonComboBox1;
	private System.Windows.Forms.ComboBox autologonComboBox2;
	private System.Windows.Forms.ComboBox autologonUserComboBox;
	private System.Windows.Forms.ComboBox awb;
	private System.Windows.Forms.ComboBox awh;
	private System.Windows.Forms.ComboBox awo;
	private System.Windows.Forms.ComboBox awq;
	private System.Windows.Forms.ComboBox aws;
	private System.Windows.Forms.ComboBox axa;
	private System.Windows.Forms.ComboBox axn;
	private System.Windows.Forms.ComboBox azl;
	private System.Windows.Forms.ComboBox bca;
	private System.Windows.Forms.ComboBox bcf;
	private System.Windows.Forms.ComboBox bcs;
	private System.Windows.Forms.ComboBox bcx;
	private System.Windows.Forms.ComboBox bdc;
	private System.Windows.Forms.ComboBox bex;
	private System.Windows.Forms.ComboBox bey;
	private System.Windows.Forms.ComboBox bfh;
	private System.Windows.Forms.ComboBox bfl;
	private System.Windows.Forms.ComboBox bfs;
	private System.Windows.Forms.ComboBox bfu;
	private System.Windows.Forms.ComboBox bfv;
	private System.Windows.Forms.ComboBox bgc;
	private System.Windows.Forms.ComboBox bgp;
	private System.Windows.Forms.ComboBox bgr;
	private System.Windows.Forms.ComboBox bii;
	private System.Windows.Forms.ComboBox biq;
	private System.Windows.Forms.ComboBox cbDriverSource;
	private System.Windows.Forms.ComboBox cbFilterType;
	private System.Windows.Forms.ComboBox cbLanguage;
	private System.Windows.Forms.ComboBox cbOptionMode;
	private System.Windows.Forms.ComboBox cbOscdimAllFile;
	private System.Windows.Forms.ComboBox cbOscdimBootableBoot;
	private System.Windows.Forms.ComboBox cbOscdimISOVer;
	private System.Windows.Forms.ComboBox cbPatch;
	private System.Windows.Forms.ComboBox cbSecondaryMode;
	private System.Windows.Forms.ComboBox cbxMode;
	private System.Windows.Forms.ComboBox cbxMuiLoc;
	private System.Windows.Forms.ComboBox cmbBackups;
	private System.Windows.Forms.ComboBox cmbBootType;
	private System.Windows.Forms.ComboBox cmbBuildMode;
	private System.Windows.Forms.ComboBox cmbFormat;
	private System.Windows.Forms.ComboBox cmbFwEv;
	private System.Windows.Forms.ComboBox cmbHost;
	private System.Windows.Forms.ComboBox cmbInteg;
	private System.Windows.Forms.ComboBox cmbIntegrateLevel;
	private System.Windows.Forms.ComboBox cmbIsoArch;
	private System.Windows.Forms.ComboBox cmbIsoHost;
	private System.Windows.Forms.ComboBox cmbIsoIndex;
	private System.Windows.Forms.ComboBox cmbIsoLanguage;
	private System.Windows.Forms.ComboBox cmbIsoOrg;
	private System.Windows.Forms.ComboBox cmbLevel;
	private System.Windows.Forms.ComboBox cmbMiscIndexA;
	private System.Windows.Forms.ComboBox cmbMiscIndexB;
	private System.Windows.Forms.ComboBox cmbMiscItemA;
	private System.Windows.Forms.ComboBox cmbMiscItemB;
	private System.Windows.Forms.ComboBox cmbMiscItemC;
	private System.Windows.Forms.ComboBox cmbMiscModeB;
	private System.Windows.Forms.ComboBox cmbMode;
	private System.Windows.Forms.ComboBox cmbModeA;
	private System.Windows.Forms.ComboBox cmbModeB;
	private System.Windows.Forms.ComboBox cmbModeC;
	private System.Windows.Forms.ComboBox cmbPriority;
	private System.Windows.Forms.ComboBox cmbRes;
	private System.Windows.Forms.ComboBox cmbSourceSelect;
	private System.Windows.Forms.ComboBox cmbTargetSelect;
	private System.Windows.Forms.ComboBox cmbUserName;
	private System.Windows.Forms.ComboBox cmbVersion;
	private System.Windows.Forms.ComboBox cmoTargetDest;
	private System.Windows.Forms.ComboBox compGroup;
	private System.Windows.Forms.ComboBox compParent;
	private System.Windows.Forms.ComboBox countLimitCombo;
	private System.Windows.Forms.ComboBox detailLevelCombo;
	private System.Windows.Forms.ComboBox discModeCombo;
	private System.Windows.Forms.ComboBox discSpeedCombo;
	private System.Windows.Forms.ComboBox driverDWMComboBox;
	private System.Windows.Forms.ComboBox logLevelCombo;
	private System.Windows.Forms.ComboBox mainCombo;
	private System.Windows.Forms.ComboBox modeCombo;
	private System.Windows.Forms.ComboBox optionComboBox1;
	private System.Windows.Forms.ComboBox optionComboBox2;
	private System.Windows.Forms.ComboBox optionComboBox3;
	private System.Windows.Forms.ComboBox optionComboBox4;
	private System.Windows.Forms.ComboBox priorityCombo;
	private System.Windows.Forms.ComboBox priorityComboMirror;
	private System.Windows.Forms.ComboBox recentPathCombo;
	private System.Windows.Forms.ComboBox screenSizeCombo;
	private System.Windows.Forms.ComboBox selectionCombo;
	private System.Windows.Forms.ComboBox settingCombo;
	private System.Windows.Forms.ComboBox sourceModeComboBox;
	private System.Windows.Forms.ComboBox sourcePathCombo;
	private System.Windows.Forms.ComboBox sourceTypeCombo;
	private System.Windows.Forms.ComboBox speedSelect;
	private System.Windows.Forms.ComboBox token;
	private System.Windows.Forms.ComboBox unattendComboBox1;
	private System.Windows.Forms.ComboBox unattendComboBox10;
	private System.Windows.Forms.ComboBox unattendComboBox11;
	private System.Windows.Forms.ComboBox unattendComboBox12;
	private System.Windows.Forms.ComboBox unattendComboBox13;
	private System.Windows.Forms.ComboBox unattendComboBox14;
	private System.Windows.Forms.ComboBox unattendComboBox15;
	private System.Windows.Forms.ComboBox unattendComboBox16;
	private System.Windows.Forms.ComboBox unattendComboBox17;
	private System.Windows.Forms.ComboBox unattendComboBox2;
	private System.Windows.Forms.ComboBox unattendComboBox3;
	private System.Windows.Forms.ComboBox unattendComboBox4;
	private System.Windows.Forms.ComboBox unattendComboBox5;
	private System.Windows.Forms.ComboBox unattendComboBox6;
	private System.Windows.Forms.ComboBox unattendComboBox7;
	private System.Windows.Forms.ComboBox unattendComboBox8;
	private System.Windows.Forms.ComboBox unattendComboBox9;
	private System.Windows.Forms.ContextMenu aww;
	private System.Windows.Forms.ContextMenu entryContextMenu;
	private System.Windows.Forms.ContextMenu presetContextMenu;
	private System.Windows.Forms.ContextMenuStrip addMenu;
	private System.Windows.Forms.ContextMenuStrip compMenu;
	private System.Windows.Forms.ContextMenuStrip lCustomizationsContextMenu;
	private System.Windows.Forms.ContextMenuStrip trayMenu;
	private GradientLabel busyStatus;
	private System.Windows.Forms.GroupBox burnOptionsGroup;
	private System.Windows.Forms.GroupBox deviceOptionsGroup;
	private System.Windows.Forms.GroupBox grpExtras;
	private System.Windows.Forms.GroupBox imageOptionsGroup;
	private Gui.DetailPanel busyAnimation;
	private Gui.DetailPanel detailPanel;
	private Gui.ProgressPanel compressProgressPanel;
	private Gui.ProgressPanel copyProgress;
	private Gui.ProgressPanel fileProgress;
	private Gui.ProgressPanel imageProgressPanel;
	private Gui.ProgressPanel progressBar;
	private Gui.ProgressPanel progressPanel;
	private Gui.TriStateTreeView azd;
	private Gui.TriStateTreeView componentTree;
	private Gui.TriStateTreeView featureTree;
	private Gui.TriStateTreeView trTask;
	private Gui.TriStateTreeView tvDrivers;
	private Gui.Wizard wizard;
	private Gui.WizardPage asl;
	private Gui.WizardPage atv;
	private Gui.WizardPage auf;
	private Gui.WizardPage aum;
	private Gui.WizardPage aus;
	private Gui.WizardPage aut;
	private Gui.WizardPage auv;
	private Gui.WizardPage auz;
	private Gui.WizardPage avb;
	private Gui.WizardPage avc;
	private Gui.WizardPage avi;
	private Gui.WizardPage avn;
	private Gui.WizardPage avw;
	private Gui.WizardPage ayp;
	private Gui.WizardPage extraPage;
	private Gui.WizardPage optionsPage;
	private Gui.WizardPage processPage;
	private Gui.WizardPage taskPage1;
	private Gui.WizardPage taskPage2;
	private Gui.WizardPage taskPage3;
	private Gui.WizardPage taskPage4;
	private Gui.WizardPage taskPage5;
	private Gui.WizardPage taskPage6;
	private Gui.WizardPage taskPage7;
	private Gui.WizardPage taskPage8;
	private Gui.WizardPage taskSelectPage;
	private System.Windows.Forms.Label asg;
	private System.Windows.Forms.Label ash;
	private System.Windows.Forms.Label aso;
	private System.Windows.Forms.Label asr;
	private System.Windows.Forms.Label ass;
	private System.Windows.Forms.Label ast;
	private System.Windows.Forms.Label asu;
	private System.Windows.Forms.Label asw;
	private System.Windows.Forms.Label asy;
	private System.Windows.Forms.Label ata;
	private System.Windows.Forms.Label atb;
	private System.Windows.Forms.Label atd;
	private System.Windows.Forms.Label atf;
	private System.Windows.Forms.Label ath;
	private System.Windows.Forms.Label ati;
	private System.Windows.Forms.Label atj;
	private System.Windows.Forms.Label atk;
	private System.Windows.Forms.Label atn;
	private System.Windows.Forms.Label atp;
	private System.Windows.Forms.Label atr;
	private System.Windows.Forms.Label ats;
	private System.Windows.Forms.Label atu;
	private System.Windows.Forms.Label atx;
	private System.Windows.Forms.Label aty;
	private System.Windows.Forms.Label atz;
	private System.Windows.Forms.Label aua;
	private System.Windows.Forms.Label aub;
	private System.Windows.Forms.Label auc;
	private System.Windows.Forms.Label aug;
	private System.Windows.Forms.Label aul;
	private System.Windows.Forms.ListBox aun;
	private System.Windows.Forms.Label auo;
	private System.Windows.Forms.Label aup;
	private System.Windows.Forms.Label auw;
	private System.Windows.Forms.Label auy;
	private System.Windows.Forms.Label avd;
	private System.Windows.Forms.Label ave;
	private System.Windows.Forms.Label avf;
	private System.Windows.Forms.Label avm;
	private System.Windows.Forms.Label avp;
	private System.Windows.Forms.Label avu;
	private System.Windows.Forms.Label avx;
	private System.Windows.Forms.Label avy;
	private System.Windows.Forms.Label awc;
	private System.Windows.Forms.Label awd;
	private System.Windows.Forms.Label awe;
	private System.Windows.Forms.Label awf;
	private System.Windows.Forms.Label awg;
	private System.Windows.Forms.Label awi;
	private System.Windows.Forms.Label awj;
	private System.Windows.Forms.Label awk;
	private System.Windows.Forms.Label awp;
	private System.Windows.Forms.Label awr;
	private System.Windows.Forms.Label awz;
	private System.Windows.Forms.Label axb;
	private System.Windows.Forms.Label axc;
	private System.Windows.Forms.Label axp;
	private System.Windows.Forms.Label axr;
	private System.Windows.Forms.Label axt;
	private System.Windows.Forms.Label axv;
	private System.Windows.Forms.Label axw;
	private System.Windows.Forms.Label axx;
	private System.Windows.Forms.Label axy;
	private System.Windows.Forms.Label axz;
	private System.Windows.Forms.Label aya;
	private System.Windows.Forms.Label ayb;
	private System.Windows.Forms.Label ayc;
	private System.Windows.Forms.Label ayg;
	private System.Windows.Forms.Label ayh;
	private System.Windows.Forms.Label ayi;
	private System.Windows.Forms.Label ayn;
	// Hint-only labels of MainForm.SourceLoad:402-409 (their one use is TextBinder.a): FIN-SHORT.
	private System.Windows.Forms.Label ayj, ayk, ayl, bbj, bbi, bhw;
	private System.Windows.Forms.Label ayr;
	private System.Windows.Forms.Label ays;
	private System.Windows.Forms.Label ayu;
	private System.Windows.Forms.Label ayw;
	private System.Windows.Forms.Label ayx;
	private System.Windows.Forms.Label aze;
	private System.Windows.Forms.Label azf;
	private System.Windows.Forms.Label azj;
	private System.Windows.Forms.Label azn;
	private System.Windows.Forms.Label azo;
	private System.Windows.Forms.Label azp;
	private System.Windows.Forms.Label azr;
	private System.Windows.Forms.Label azs;
	private System.Windows.Forms.Label azt;
	private System.Windows.Forms.Label azu;
	private System.Windows.Forms.Label azv;
	private System.Windows.Forms.Label azw;
	private System.Windows.Forms.Label azx;
	private System.Windows.Forms.Label azy;
	private System.Windows.Forms.Label azz;
	private System.Windows.Forms.Label baa;
	private System.Windows.Forms.Label bab;
	private System.Windows.Forms.Label bac;
	private System.Windows.Forms.Label bad;
	private System.Windows.Forms.Label bae;
	private System.Windows.Forms.Label baf;
	private System.Windows.Forms.Label bag;
	private System.Windows.Forms.Label bah;
	private System.Windows.Forms.Label bai;
	private System.Windows.Forms.Label baj;
	private System.Windows.Forms.Label bak;
	private System.Windows.Forms.Label bal;
	private System.Windows.Forms.Label ban;
	private System.Windows.Forms.Label bao;
	private System.Windows.Forms.Label bap;
	private System.Windows.Forms.Label baq;
	private System.Windows.Forms.Label bar;
	private System.Windows.Forms.Label bat;
	private System.Windows.Forms.Label bau;
	private System.Windows.Forms.Label baw;
	private System.Windows.Forms.Label bba;
	private System.Windows.Forms.Label bbe;
	private System.Windows.Forms.Label bbf;
	private System.Windows.Forms.Label bbg;
	private System.Windows.Forms.Label bbm;
	private System.Windows.Forms.Label bbp;
	private System.Windows.Forms.Label bbs;
	private System.Windows.Forms.Label bbu;
	private System.Windows.Forms.Label bbv;
	private System.Windows.Forms.Label bbw;
	private System.Windows.Forms.Label bbz;
	private System.Windows.Forms.Label bcb;
	private System.Windows.Forms.Label bcc;
	private System.Windows.Forms.Label bce;
	private System.Windows.Forms.Label bcm;
	private System.Windows.Forms.Label bco;
	private System.Windows.Forms.Label bcq;
	private System.Windows.Forms.Label bcr;
	private System.Windows.Forms.Label bcu;
	private System.Windows.Forms.Label bcv;
	private System.Windows.Forms.Label bcw;
	private System.Windows.Forms.Label bcy;
	private System.Windows.Forms.Label bcz;
	private System.Windows.Forms.Label bdb;
	private System.Windows.Forms.Label bdd;
	private System.Windows.Forms.Label bde;
	private System.Windows.Forms.Label bdf;
	private System.Windows.Forms.Label bdg;
	private System.Windows.Forms.Label bdh;
	private System.Windows.Forms.Label bdj;
	private System.Windows.Forms.Label bdk;
	private System.Windows.Forms.Label bdm;
	private System.Windows.Forms.Label bdn;
	private System.Windows.Forms.Label bdo;
	private System.Windows.Forms.Label bdp;
	private System.Windows.Forms.Label bdq;
	private System.Windows.Forms.Label bdt;
	private System.Windows.Forms.Label bdu;
	private System.Windows.Forms.Label bdw;
	private System.Windows.Forms.Label bdy;
	private System.Windows.Forms.Label bdz;
	private System.Windows.Forms.Label bea;
	private System.Windows.Forms.Label beb;
	private System.Windows.Forms.Label bec;
	private System.Windows.Forms.Label bed;
	private System.Windows.Forms.Label beg;
	private System.Windows.Forms.Label beh;
	private System.Windows.Forms.Label bei;
	private System.Windows.Forms.Label bek;
	private System.Windows.Forms.Label bel;
	private System.Windows.Forms.Label ben;
	private System.Windows.Forms.Label bep;
	private System.Windows.Forms.Label beq;
	private System.Windows.Forms.Label bes;
	private System.Windows.Forms.Label bet;
	private System.Windows.Forms.Label bev;
	private System.Windows.Forms.Label bfc;
	private System.Windows.Forms.Label bfg;
	private System.Windows.Forms.Label bfk;
	private System.Windows.Forms.Label bfm;
	private System.Windows.Forms.Label bfn;
	private System.Windows.Forms.Label bfp;
	private System.Windows.Forms.Label bfr;
	private System.Windows.Forms.Label bft;
	private System.Windows.Forms.Label bfw;
	private System.Windows.Forms.Label bfx;
	private System.Windows.Forms.Label bge;
	private System.Windows.Forms.Label bgf;
	private System.Windows.Forms.Label bgi;
	private System.Windows.Forms.Label bgj;
	private System.Windows.Forms.Label bgn;
	private System.Windows.Forms.Label bgo;
	private System.Windows.Forms.Label bgs;
	private System.Windows.Forms.Label bgt;
	private System.Windows.Forms.Label bgw;
	private System.Windows.Forms.Label bgx;
	private System.Windows.Forms.Label bhb;
	private System.Windows.Forms.Label bhd;
	private System.Windows.Forms.Label bhf;
	private System.Windows.Forms.Label bhg;
	private System.Windows.Forms.Label bhh;
	private System.Windows.Forms.Label bhi;
	private System.Windows.Forms.Label bhj;
	private System.Windows.Forms.Label bhl;
	private System.Windows.Forms.Label bhn;
	private System.Windows.Forms.Label bho;
	private System.Windows.Forms.Label bhr;
	private System.Windows.Forms.Label bhs;
	private System.Windows.Forms.Label bht;
	private System.Windows.Forms.Label bhu;
	private System.Windows.Forms.Label bhv;
	private System.Windows.Forms.Label bhz;
	private System.Windows.Forms.Label bia;
	private System.Windows.Forms.Label bib;
	private System.Windows.Forms.Label bie;
	private System.Windows.Forms.Label big;
	private System.Windows.Forms.Label bij;
	private System.Windows.Forms.Label bis;
	private System.Windows.Forms.Label bit;
	private System.Windows.Forms.Label bix;
	private System.Windows.Forms.Label burnInfoLabel;
	private System.Windows.Forms.Label compNameLabel;
	private System.Windows.Forms.Label componentStatusLabel;
	private System.Windows.Forms.Label compPassLabel;
	private System.Windows.Forms.Label compPathLabel;
	private System.Windows.Forms.Label elapsedLabel;
	private System.Windows.Forms.Label entryHeaderControl;
	private System.Windows.Forms.Label hintPopup;
	private System.Windows.Forms.Label infoTitleLabel;
	private System.Windows.Forms.Label lastPath;
	private System.Windows.Forms.Label lblBootType;
	private System.Windows.Forms.Label lblBootUnavailable;
	private System.Windows.Forms.Label lblCopyStatus;
	private System.Windows.Forms.Label lblInfo;
	private System.Windows.Forms.Label lblLevel;
	private System.Windows.Forms.Label lblNodeInfo;
	private System.Windows.Forms.Label lblResult;
	private System.Windows.Forms.Label lblStatus;
	private System.Windows.Forms.Label lblUpgradeHint;
	private System.Windows.Forms.Label lblVersion;
	private System.Windows.Forms.Label nextFieldLabel;
	private System.Windows.Forms.Label nodeInfoLabel;
	private System.Windows.Forms.Label presetLabel;
	private System.Windows.Forms.Label statusLabel;
	private System.Windows.Forms.Label taskHeader;
	private System.Windows.Forms.Label titleLabel;
	private System.Windows.Forms.LinkLabel firstGroupLink;
	private System.Windows.Forms.LinkLabel firstLink;
	private System.Windows.Forms.LinkLabel firstOptionLink;
	private System.Windows.Forms.LinkLabel helpLink;
	private System.Windows.Forms.LinkLabel helpLink2;
	private System.Windows.Forms.LinkLabel secondGroupLink;
	private System.Windows.Forms.LinkLabel secondLink;
	private System.Windows.Forms.LinkLabel secondOptionLink;
	private System.Windows.Forms.LinkLabel thirdLink;
	private System.Windows.Forms.ListBox codecListBox;
	private System.Windows.Forms.ListBox lbDriverComponent;
	private System.Windows.Forms.ListBox lbDriverFilter;
	private System.Windows.Forms.ListBox lbDriverListFilterType;
	private System.Windows.Forms.ListBox lbLanguages;
	private System.Windows.Forms.ListBox lbolDriverListFilteringMethod;
	private System.Windows.Forms.ListBox lbOsWinVer;
	private System.Windows.Forms.ListView asm;
	private System.Windows.Forms.ListView atransinst;
	private System.Windows.Forms.ListView atw;
	private System.Windows.Forms.ListView axs;
	private System.Windows.Forms.ListView ayv;
	private System.Windows.Forms.ListView bbk;
	private System.Windows.Forms.ListView bbl;
	private System.Windows.Forms.ListView bhe;
	private System.Windows.Forms.ListView chkTreeGeneralTweak;
	private System.Windows.Forms.ListView compList;
	private System.Windows.Forms.ListView driverResultList;
	private System.Windows.Forms.ListView entryList;
	private System.Windows.Forms.ListView featureListView;
	private System.Windows.Forms.ListView fileList;
	private System.Windows.Forms.ListView groupList;
	private System.Windows.Forms.ListView imageListView;
	private System.Windows.Forms.ListView integrationAddonsList;
	private System.Windows.Forms.ListView itemsListView;
	private System.Windows.Forms.ListView lbDriverList;
	private System.Windows.Forms.ListView lstFiles;
	private System.Windows.Forms.ListView lvItems;
	private System.Windows.Forms.ListView lvOEMFiles;
	private System.Windows.Forms.ListView packageList;
	private System.Windows.Forms.ListView payloadList;
	private System.Windows.Forms.ListView presetList;
	private System.Windows.Forms.ListView resultList;
	private System.Windows.Forms.ListView secondaryListView;
	private System.Windows.Forms.ListView sessionTextures;
	private System.Windows.Forms.ListView unattendFileList;
	private System.Windows.Forms.ListView unattendListBox;
	private LorbeZo.MCDBControl mBurner;
	private MenuButton integrateButton;
	private System.Windows.Forms.MenuItem entryMenuItem1;
	private System.Windows.Forms.MenuItem entryMenuItem2;
	private System.Windows.Forms.MenuItem entryMenuItem3;
	private System.Windows.Forms.MenuItem entryMenuItem4;
	private System.Windows.Forms.MenuItem presetMenuItem1;
	private System.Windows.Forms.MenuItem presetMenuItem2;
	private System.Windows.Forms.MenuItem presetMenuItem3;
	private System.Windows.Forms.MenuStrip mainMenu;
	private System.Windows.Forms.NotifyIcon trayIcon;
	private System.Windows.Forms.NumericUpDown axf;
	private System.Windows.Forms.NumericUpDown axg;
	private System.Windows.Forms.NumericUpDown bbq;
	private System.Windows.Forms.NumericUpDown bcd;
	private System.Windows.Forms.NumericUpDown bdv;
	private System.Windows.Forms.NumericUpDown biu;
	private System.Windows.Forms.NumericUpDown numExtraValue;
	private System.Windows.Forms.NumericUpDown numIndex;
	private System.Windows.Forms.NumericUpDown numIsoVerColor;
	private System.Windows.Forms.NumericUpDown numMiscValue;
	private System.Windows.Forms.NumericUpDown numTo;
	private System.Windows.Forms.NumericUpDown numVer;
	private System.Windows.Forms.NumericUpDown optionNumeric;
	private System.Windows.Forms.NumericUpDown unattendNumeric1;
	private System.Windows.Forms.NumericUpDown unattendNumeric2;
	private System.Windows.Forms.NumericUpDown unattendNumeric3;
	private System.Windows.Forms.NumericUpDown unattendNumeric4;
	private System.Windows.Forms.NumericUpDown unattendNumeric5;
	private System.Windows.Forms.Panel bmTextureFiltering;
	private System.Windows.Forms.Panel hintPanel1;
	private System.Windows.Forms.Panel hintPanel2;
	private System.Windows.Forms.Panel hintPanel3;
	private System.Windows.Forms.Panel iconPanel1;
	private System.Windows.Forms.Panel iconPanel2;
	private System.Windows.Forms.Panel iconPanel3;
	private System.Windows.Forms.Panel iconPanel4;
	private System.Windows.Forms.Panel infoPanel;
	private System.Windows.Forms.Panel mainPanel;
	private System.Windows.Forms.Panel optionPanelBottom;
	private System.Windows.Forms.Panel optionPanelMiddle;
	private System.Windows.Forms.Panel optionPanelTop;
	private System.Windows.Forms.Panel optionsPanel;
	private System.Windows.Forms.Panel pnlSecondaryOptions;
	private System.Windows.Forms.Panel statusPanel;
	private System.Windows.Forms.Panel taskPanel;
	private System.Windows.Forms.Panel widthSource;
	private System.Windows.Forms.Panel widthTarget;
	private System.Windows.Forms.PropertyGrid detailsGrid;
	private System.Windows.Forms.PropertyGrid optionsGrid;
	private System.Windows.Forms.PropertyGrid propertyGrid;
	private System.Windows.Forms.PropertyGrid unattendPropertyGrid;
	private System.Windows.Forms.RadioButton burnTreeRadioButton;
	private System.Windows.Forms.RadioButton burnImageRadioButton;
	private System.Windows.Forms.RadioButton writeImageRadioButton;
	private System.Windows.Forms.RadioButton eraseRadioButton;
	private System.Windows.Forms.RadioButton rbADDriverFilter;
	private System.Windows.Forms.RadioButton rbIntegrateNU;
	private System.Windows.Forms.RadioButton rbNewDriverFilter;
	private System.Windows.Forms.TabControl compTabs;
	private System.Windows.Forms.TabControl mainTabs;
	private System.Windows.Forms.TabControl optionsTabs;
	private System.Windows.Forms.TabPage compDetailsTab;
	private System.Windows.Forms.TabPage generalTab;
	private System.Windows.Forms.TabPage tpAddons;
	private System.Windows.Forms.TabPage tpApplications;
	private System.Windows.Forms.TabPage tpBurn;
	private System.Windows.Forms.TabPage tpComponents;
	private System.Windows.Forms.TabPage tpDrivers;
	private System.Windows.Forms.TabPage tpIntegration;
	private System.Windows.Forms.TabPage tpOptions;
	private System.Windows.Forms.TabPage tpPresets;
	private System.Windows.Forms.TabPage tpProcess;
	private System.Windows.Forms.TabPage tpSession;
	private System.Windows.Forms.TabPage tpSlice11;
	private System.Windows.Forms.TabPage tpSlice12;
	private System.Windows.Forms.TabPage tpSlice13;
	private System.Windows.Forms.TabPage tpSlice16;
	private System.Windows.Forms.TabPage tpSlice7;
	private System.Windows.Forms.TabPage tpSlice8;
	private System.Windows.Forms.TabPage tpSource;
	private System.Windows.Forms.TabPage tpTasks;
	private System.Windows.Forms.TabPage tpTweaks;
	private System.Windows.Forms.TabPage tpUnattended;
	private System.Windows.Forms.TabPage tpWizard;
	private System.Windows.Forms.TextBox asv;
	private System.Windows.Forms.TextBox asx;
	private System.Windows.Forms.TextBox asz;
	private System.Windows.Forms.TextBox autologonTextBox;
	private System.Windows.Forms.TextBox avv;
	private System.Windows.Forms.TextBox axh;
	private System.Windows.Forms.TextBox axi;
	private System.Windows.Forms.TextBox axj;
	private System.Windows.Forms.TextBox axk;
	private System.Windows.Forms.TextBox axl;
	private System.Windows.Forms.TextBox axm;
	private System.Windows.Forms.TextBox axo;
	private System.Windows.Forms.TextBox axq;
	private System.Windows.Forms.TextBox azg;
	private System.Windows.Forms.TextBox azq;
	private System.Windows.Forms.TextBox bif;
	private System.Windows.Forms.TextBox bih;
	private System.Windows.Forms.TextBox compCryptPass;
	private System.Windows.Forms.TextBox compName;
	private System.Windows.Forms.TextBox componentInfoBox;
	private System.Windows.Forms.TextBox compPath;
	private System.Windows.Forms.TextBox compRawPass;
	private System.Windows.Forms.TextBox compRelDescr;
	private System.Windows.Forms.TextBox customLabelTextBox;
	private System.Windows.Forms.TextBox discDeviceBox;
	private System.Windows.Forms.TextBox entryBox;
	private System.Windows.Forms.TextBox integrationpassTxt;
	private System.Windows.Forms.TextBox keyBox1;
	private System.Windows.Forms.TextBox keyBox2;
	private System.Windows.Forms.TextBox keyBox3;
	private System.Windows.Forms.TextBox keyBox4;
	private System.Windows.Forms.TextBox keyBox5;
	private System.Windows.Forms.TextBox keyPart1;
	private System.Windows.Forms.TextBox keyPart2;
	private System.Windows.Forms.TextBox keyPart3;
	private System.Windows.Forms.TextBox keyPart4;
	private System.Windows.Forms.TextBox keyPart5;
	private System.Windows.Forms.TextBox linkedControlA;
	private System.Windows.Forms.TextBox linkedControlB;
	private System.Windows.Forms.TextBox linkedControlC;
	private System.Windows.Forms.TextBox nameBox;
	private System.Windows.Forms.TextBox nameFilterBox;
	private System.Windows.Forms.TextBox nextFieldBox;
	private System.Windows.Forms.TextBox numericBox;
	private System.Windows.Forms.TextBox optionTextBox1;
	private System.Windows.Forms.TextBox optionTextBox10;
	private System.Windows.Forms.TextBox optionTextBox11;
	private System.Windows.Forms.TextBox optionTextBox2;
	private System.Windows.Forms.TextBox optionTextBox3;
	private System.Windows.Forms.TextBox optionTextBox4;
	private System.Windows.Forms.TextBox optionTextBox5;
	private System.Windows.Forms.TextBox optionTextBox6;
	private System.Windows.Forms.TextBox optionTextBox7;
	private System.Windows.Forms.TextBox optionTextBox8;
	private System.Windows.Forms.TextBox optionTextBox9;
	private System.Windows.Forms.TextBox outputBox;
	private System.Windows.Forms.TextBox searchTextBox;
	private System.Windows.Forms.TextBox selectionBox;
	private System.Windows.Forms.TextBox sourcePathTextBox;
	private System.Windows.Forms.TextBox txtBootIso;
	private System.Windows.Forms.TextBox txtBuild;
	private System.Windows.Forms.TextBox txtCustomValue;
	private System.Windows.Forms.TextBox txtDriverListCfgPath;
	private System.Windows.Forms.TextBox txtExtraPath;
	private System.Windows.Forms.TextBox txtIsoComment;
	private System.Windows.Forms.TextBox txtIsoFile;
	private System.Windows.Forms.TextBox txtIsoNote;
	private System.Windows.Forms.TextBox txtIsoTitle;
	private System.Windows.Forms.TextBox txtOptionValue;
	private System.Windows.Forms.TextBox txtOscdimIsoName;
	private System.Windows.Forms.TextBox txtOutput;
	private System.Windows.Forms.TextBox txtPatchWinDir;
	private System.Windows.Forms.TextBox txtProdKey;
	private System.Windows.Forms.TextBox txtProdName;
	private System.Windows.Forms.TextBox txtProdOrg;
	private System.Windows.Forms.TextBox txtProgress;
	private System.Windows.Forms.TextBox txtRunOnce;
	private System.Windows.Forms.TextBox txtRunOnFirstBoot;
	private System.Windows.Forms.TextBox txtSetupDir;
	private System.Windows.Forms.TextBox txtUserName;
	private System.Windows.Forms.TextBox txtVolumeLabel;
	private System.Windows.Forms.TextBox unattendPathTextBox;
	private System.Windows.Forms.Timer elapsedTimer;
	private System.Windows.Forms.ToolStripComboBox trayCombo;
	private System.Windows.Forms.ToolStripMenuItem aboutDialogMenuItem;
	private System.Windows.Forms.ToolStripMenuItem aboutMenuItem;
	private System.Windows.Forms.ToolStripMenuItem addFileMenuItem;
	private System.Windows.Forms.ToolStripMenuItem addFolderMenuItem;
	private System.Windows.Forms.ToolStripMenuItem compDeleteMenuItem;
	private System.Windows.Forms.ToolStripMenuItem creditsMenuItem;
	private System.Windows.Forms.ToolStripMenuItem exportMenuItem;
	private System.Windows.Forms.ToolStripMenuItem helpMenu;
	private System.Windows.Forms.ToolStripMenuItem helpMenuItem;
	private System.Windows.Forms.ToolStripMenuItem importMenuItem;
	private System.Windows.Forms.ToolStripMenuItem lCustomizationsContextMenuCheckSum;
	private System.Windows.Forms.ToolStripMenuItem lCustomizationsContextMenuProfileDetails;
	private System.Windows.Forms.ToolStripMenuItem licenseMenuItem;
	private System.Windows.Forms.ToolStripMenuItem mnuAddons;
	private System.Windows.Forms.ToolStripMenuItem mnuDrivers;
	private System.Windows.Forms.ToolStripMenuItem mnuInstallwimMod;
	private System.Windows.Forms.ToolStripMenuItem mnuIOS;
	private System.Windows.Forms.ToolStripMenuItem mnuPE;
	private System.Windows.Forms.ToolStripMenuItem mnuTweaks;
	private System.Windows.Forms.ToolStripMenuItem moveDownMenuItem;
	private System.Windows.Forms.ToolStripMenuItem moveUpMenuItem;
	private System.Windows.Forms.ToolStripMenuItem presetMenu;
	private System.Windows.Forms.ToolStripMenuItem savedSessionsMenu;
	private System.Windows.Forms.ToolStripMenuItem settingsInfoMenuItem;
	private System.Windows.Forms.ToolStripMenuItem supportMenuItem;
	private System.Windows.Forms.ToolStripMenuItem trayExitMenuItem;
	private System.Windows.Forms.ToolStripMenuItem trayShowMenuItem;
	private System.Windows.Forms.ToolStripMenuItem usageMenuItem;
	private System.Windows.Forms.ToolStripMenuItem versionMenuItem;
	private System.Windows.Forms.ToolStripMenuItem warningMenuItem;
	private System.Windows.Forms.TreeView bfq;
	private System.Windows.Forms.TreeView nodeTree;

	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		this.aboutButton = new System.Windows.Forms.Button();
		this.aboutInfoButton = new System.Windows.Forms.Button();
		this.addButton = new System.Windows.Forms.Button();
		this.addCountLimitButton = new System.Windows.Forms.Button();
		this.addEntryButton = new System.Windows.Forms.Button();
		this.addFilesButton = new System.Windows.Forms.Button();
		this.addItemButton = new System.Windows.Forms.Button();
		this.addScreenSizeButton = new System.Windows.Forms.Button();
		this.ask = new System.Windows.Forms.Button();
		this.auu = new System.Windows.Forms.Button();
		this.auxiliaryButton = new System.Windows.Forms.Button();
		this.btnAction = new System.Windows.Forms.Button();
		this.btnCancel = new System.Windows.Forms.Button();
		this.btnOptionBrowse = new System.Windows.Forms.Button();
		this.btnPatchBrowse = new System.Windows.Forms.Button();
		this.btnPatchLoad = new System.Windows.Forms.Button();
		this.btnUseDefault = new System.Windows.Forms.Button();
		this.burnButton = new System.Windows.Forms.Button();
		this.checkAllButton = new System.Windows.Forms.Button();
		this.checkAllNodesButton = new System.Windows.Forms.Button();
		this.checkAllTasksButton = new System.Windows.Forms.Button();
		this.chooseItemsButton = new System.Windows.Forms.Button();
		this.collapseFeaturesButton = new System.Windows.Forms.Button();
		this.collapseNodesButton = new System.Windows.Forms.Button();
		this.compAddButton = new System.Windows.Forms.Button();
		this.compRemoveButton = new System.Windows.Forms.Button();
		this.customizationsAddButton = new System.Windows.Forms.Button();
		this.customizationsRemoveButton = new System.Windows.Forms.Button();
		this.editEntryButton = new System.Windows.Forms.Button();
		this.editOptionsButton = new System.Windows.Forms.Button();
		this.editPathsButton = new System.Windows.Forms.Button();
		this.expandFeaturesButton = new System.Windows.Forms.Button();
		this.expandNodesButton = new System.Windows.Forms.Button();
		this.extraButton = new System.Windows.Forms.Button();
		this.helpButton = new System.Windows.Forms.Button();
		this.homepageButton = new System.Windows.Forms.Button();
		this.importButton = new System.Windows.Forms.Button();
		this.infoButton = new System.Windows.Forms.Button();
		this.integrationAddonsAdd = new System.Windows.Forms.Button();
		this.integrationAddonsRemove = new System.Windows.Forms.Button();
		this.invertFeaturesButton = new System.Windows.Forms.Button();
		this.invertNodesButton = new System.Windows.Forms.Button();
		this.loadFileButton = new System.Windows.Forms.Button();
		this.loadLogButton = new System.Windows.Forms.Button();
		this.moveDownButton = new System.Windows.Forms.Button();
		this.moveUpButton = new System.Windows.Forms.Button();
		this.optionsButton = new System.Windows.Forms.Button();
		this.pagePanelHideButton = new System.Windows.Forms.Button();
		this.presetActionButton = new System.Windows.Forms.Button();
		this.presetButton = new System.Windows.Forms.Button();
		this.propertiesButton = new System.Windows.Forms.Button();
		this.recommendedButton = new System.Windows.Forms.Button();
		this.refreshSectionButton = new System.Windows.Forms.Button();
		this.reloadButton = new System.Windows.Forms.Button();
		this.reloadOptionsButton = new System.Windows.Forms.Button();
		this.removeEntryButton = new System.Windows.Forms.Button();
		this.removeItemButton = new System.Windows.Forms.Button();
		this.renameButton = new System.Windows.Forms.Button();
		this.scanFolderButton = new System.Windows.Forms.Button();
		this.searchButton = new System.Windows.Forms.Button();
		this.settingsButton = new System.Windows.Forms.Button();
		this.syncTreeButton = new System.Windows.Forms.Button();
		this.trayButton = new System.Windows.Forms.Button();
		this.uncheckAllButton = new System.Windows.Forms.Button();
		this.uncheckAllNodesButton = new System.Windows.Forms.Button();
		this.uncheckAllTasksButton = new System.Windows.Forms.Button();
		this.updateButton = new System.Windows.Forms.Button();
		this.aue = new System.Windows.Forms.CheckBox();
		this.auh = new System.Windows.Forms.CheckBox();
		this.aui = new System.Windows.Forms.CheckBox();
		this.auj = new System.Windows.Forms.CheckBox();
		this.auk = new System.Windows.Forms.CheckBox();
		this.autoCheckBox = new System.Windows.Forms.CheckBox();
		this.autologonCheckBox = new System.Windows.Forms.CheckBox();
		this.autologonModeCheckBox = new System.Windows.Forms.CheckBox();
		this.avz = new System.Windows.Forms.CheckBox();
		this.awv = new System.Windows.Forms.CheckBox();
		this.axd = new System.Windows.Forms.CheckBox();
		this.axe = new System.Windows.Forms.CheckBox();
		this.ayo = new System.Windows.Forms.CheckBox();
		this.baz = new System.Windows.Forms.CheckBox();
		this.bbx = new System.Windows.Forms.CheckBox();
		this.bby = new System.Windows.Forms.CheckBox();
		this.bcg = new System.Windows.Forms.CheckBox();
		this.bew = new System.Windows.Forms.CheckBox();
		this.bim = new System.Windows.Forms.CheckBox();
		this.biv = new System.Windows.Forms.CheckBox();
		this.cbxAddFiles = new System.Windows.Forms.CheckBox();
		this.cbxSysprep = new System.Windows.Forms.CheckBox();
		this.chExtraFlag = new System.Windows.Forms.CheckBox();
		this.chExtraValue = new System.Windows.Forms.CheckBox();
		this.chForceLanguage = new System.Windows.Forms.CheckBox();
		this.chInstallCustom = new System.Windows.Forms.CheckBox();
		this.chkAddonsV = new System.Windows.Forms.CheckBox();
		this.chkBootImage = new System.Windows.Forms.CheckBox();
		this.chkComponents = new System.Windows.Forms.CheckBox();
		this.chkExtra = new System.Windows.Forms.CheckBox();
		this.chkFileCheck = new System.Windows.Forms.CheckBox();
		this.chkFormatOption = new System.Windows.Forms.CheckBox();
		this.chkIntegrate = new System.Windows.Forms.CheckBox();
		this.chkMakeIso = new System.Windows.Forms.CheckBox();
		this.chkOptions = new System.Windows.Forms.CheckBox();
		this.chkSettings = new System.Windows.Forms.CheckBox();
		this.chkShowAll = new System.Windows.Forms.CheckBox();
		this.chkSkip = new System.Windows.Forms.CheckBox();
		this.chkTweaks = new System.Windows.Forms.CheckBox();
		this.chkUnattended = new System.Windows.Forms.CheckBox();
		this.chkVerify = new System.Windows.Forms.CheckBox();
		this.chMiscA = new System.Windows.Forms.CheckBox();
		this.chMiscB = new System.Windows.Forms.CheckBox();
		this.chMiscOption = new System.Windows.Forms.CheckBox();
		this.chOutUsrO = new System.Windows.Forms.CheckBox();
		this.chStOk = new System.Windows.Forms.CheckBox();
		this.chSysAPC = new System.Windows.Forms.CheckBox();
		this.chSysCopySrcBefo = new System.Windows.Forms.CheckBox();
		this.chSysDrv = new System.Windows.Forms.CheckBox();
		this.chSysIAPatch = new System.Windows.Forms.CheckBox();
		this.chSysInte = new System.Windows.Forms.CheckBox();
		this.chSysMSS = new System.Windows.Forms.CheckBox();
		this.chSysPatch = new System.Windows.Forms.CheckBox();
		this.chSysRPers = new System.Windows.Forms.CheckBox();
		this.chSysRSrc = new System.Windows.Forms.CheckBox();
		this.chTargetISO = new System.Windows.Forms.CheckBox();
		this.ckShowPasswords = new System.Windows.Forms.CheckBox();
		this.compHidePass = new System.Windows.Forms.CheckBox();
		this.componentopDownloadChkbox = new System.Windows.Forms.CheckBox();
		this.componentopEssentialChkbox = new System.Windows.Forms.CheckBox();
		this.componentopInitializeChkbox = new System.Windows.Forms.CheckBox();
		this.discOptionCheck1 = new System.Windows.Forms.CheckBox();
		this.discOptionCheck2 = new System.Windows.Forms.CheckBox();
		this.discOptionCheck3 = new System.Windows.Forms.CheckBox();
		this.enableCheck = new System.Windows.Forms.CheckBox();
		this.firstOptionCheck = new System.Windows.Forms.CheckBox();
		this.firstSettingCheck = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox1 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox2 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox3 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox4 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox5 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox6 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox7 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox8 = new System.Windows.Forms.CheckBox();
		this.nativeCheckBox9 = new System.Windows.Forms.CheckBox();
		this.optionCheckBox = new System.Windows.Forms.CheckBox();
		this.quickEraseCheckBox = new System.Windows.Forms.CheckBox();
		this.rkclcCLHives = new System.Windows.Forms.CheckBox();
		this.rkclcCUHives = new System.Windows.Forms.CheckBox();
		this.rkclcDefHives = new System.Windows.Forms.CheckBox();
		this.rkclcHALHives = new System.Windows.Forms.CheckBox();
		this.rkclcLMHives = new System.Windows.Forms.CheckBox();
		this.rkclcOEMInfo = new System.Windows.Forms.CheckBox();
		this.rkclcRSOP = new System.Windows.Forms.CheckBox();
		this.rkclcUSHives = new System.Windows.Forms.CheckBox();
		this.searchOptionCheck = new System.Windows.Forms.CheckBox();
		this.secondOptionCheck = new System.Windows.Forms.CheckBox();
		this.secondSettingCheck = new System.Windows.Forms.CheckBox();
		this.taskCheck1 = new System.Windows.Forms.CheckBox();
		this.taskCheck2 = new System.Windows.Forms.CheckBox();
		this.taskCheck3 = new System.Windows.Forms.CheckBox();
		this.taskCheck4 = new System.Windows.Forms.CheckBox();
		this.taskCheck5 = new System.Windows.Forms.CheckBox();
		this.taskCheck6 = new System.Windows.Forms.CheckBox();
		this.taskCheck7 = new System.Windows.Forms.CheckBox();
		this.taskCheck8 = new System.Windows.Forms.CheckBox();
		this.taskCheck9 = new System.Windows.Forms.CheckBox();
		this.testWriteCheckBox = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox1 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox10 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox11 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox2 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox3 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox4 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox5 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox6 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox7 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox8 = new System.Windows.Forms.CheckBox();
		this.unattendCheckBox9 = new System.Windows.Forms.CheckBox();
		this.detailsColumn = new System.Windows.Forms.ColumnHeader();
		this.packageNameColumn = new System.Windows.Forms.ColumnHeader();
		this.atc = new System.Windows.Forms.ComboBox();
		this.ate = new System.Windows.Forms.ComboBox();
		this.atg = new System.Windows.Forms.ComboBox();
		this.aud = new System.Windows.Forms.ComboBox();
		this.autologonComboBox1 = new System.Windows.Forms.ComboBox();
		this.autologonComboBox2 = new System.Windows.Forms.ComboBox();
		this.autologonUserComboBox = new System.Windows.Forms.ComboBox();
		this.awb = new System.Windows.Forms.ComboBox();
		this.awh = new System.Windows.Forms.ComboBox();
		this.awo = new System.Windows.Forms.ComboBox();
		this.awq = new System.Windows.Forms.ComboBox();
		this.aws = new System.Windows.Forms.ComboBox();
		this.axa = new System.Windows.Forms.ComboBox();
		this.axn = new System.Windows.Forms.ComboBox();
		this.azl = new System.Windows.Forms.ComboBox();
		this.bca = new System.Windows.Forms.ComboBox();
		this.bcf = new System.Windows.Forms.ComboBox();
		this.bcs = new System.Windows.Forms.ComboBox();
		this.bcx = new System.Windows.Forms.ComboBox();
		this.bdc = new System.Windows.Forms.ComboBox();
		this.bex = new System.Windows.Forms.ComboBox();
		this.bey = new System.Windows.Forms.ComboBox();
		this.bfh = new System.Windows.Forms.ComboBox();
		this.bfl = new System.Windows.Forms.ComboBox();
		this.bfs = new System.Windows.Forms.ComboBox();
		this.bfu = new System.Windows.Forms.ComboBox();
		this.bfv = new System.Windows.Forms.ComboBox();
		this.bgc = new System.Windows.Forms.ComboBox();
		this.bgp = new System.Windows.Forms.ComboBox();
		this.bgr = new System.Windows.Forms.ComboBox();
		this.bii = new System.Windows.Forms.ComboBox();
		this.biq = new System.Windows.Forms.ComboBox();
		this.cbDriverSource = new System.Windows.Forms.ComboBox();
		this.cbFilterType = new System.Windows.Forms.ComboBox();
		this.cbLanguage = new System.Windows.Forms.ComboBox();
		this.cbOptionMode = new System.Windows.Forms.ComboBox();
		this.cbOscdimAllFile = new System.Windows.Forms.ComboBox();
		this.cbOscdimBootableBoot = new System.Windows.Forms.ComboBox();
		this.cbOscdimISOVer = new System.Windows.Forms.ComboBox();
		this.cbPatch = new System.Windows.Forms.ComboBox();
		this.cbSecondaryMode = new System.Windows.Forms.ComboBox();
		this.cbxMode = new System.Windows.Forms.ComboBox();
		this.cbxMuiLoc = new System.Windows.Forms.ComboBox();
		this.cmbBackups = new System.Windows.Forms.ComboBox();
		this.cmbBootType = new System.Windows.Forms.ComboBox();
		this.cmbBuildMode = new System.Windows.Forms.ComboBox();
		this.cmbFormat = new System.Windows.Forms.ComboBox();
		this.cmbFwEv = new System.Windows.Forms.ComboBox();
		this.cmbHost = new System.Windows.Forms.ComboBox();
		this.cmbInteg = new System.Windows.Forms.ComboBox();
		this.cmbIntegrateLevel = new System.Windows.Forms.ComboBox();
		this.cmbIsoArch = new System.Windows.Forms.ComboBox();
		this.cmbIsoHost = new System.Windows.Forms.ComboBox();
		this.cmbIsoIndex = new System.Windows.Forms.ComboBox();
		this.cmbIsoLanguage = new System.Windows.Forms.ComboBox();
		this.cmbIsoOrg = new System.Windows.Forms.ComboBox();
		this.cmbLevel = new System.Windows.Forms.ComboBox();
		this.cmbMiscIndexA = new System.Windows.Forms.ComboBox();
		this.cmbMiscIndexB = new System.Windows.Forms.ComboBox();
		this.cmbMiscItemA = new System.Windows.Forms.ComboBox();
		this.cmbMiscItemB = new System.Windows.Forms.ComboBox();
		this.cmbMiscItemC = new System.Windows.Forms.ComboBox();
		this.cmbMiscModeB = new System.Windows.Forms.ComboBox();
		this.cmbMode = new System.Windows.Forms.ComboBox();
		this.cmbModeA = new System.Windows.Forms.ComboBox();
		this.cmbModeB = new System.Windows.Forms.ComboBox();
		this.cmbModeC = new System.Windows.Forms.ComboBox();
		this.cmbPriority = new System.Windows.Forms.ComboBox();
		this.cmbRes = new System.Windows.Forms.ComboBox();
		this.cmbSourceSelect = new System.Windows.Forms.ComboBox();
		this.cmbTargetSelect = new System.Windows.Forms.ComboBox();
		this.cmbUserName = new System.Windows.Forms.ComboBox();
		this.cmbVersion = new System.Windows.Forms.ComboBox();
		this.cmoTargetDest = new System.Windows.Forms.ComboBox();
		this.compGroup = new System.Windows.Forms.ComboBox();
		this.compParent = new System.Windows.Forms.ComboBox();
		this.countLimitCombo = new System.Windows.Forms.ComboBox();
		this.detailLevelCombo = new System.Windows.Forms.ComboBox();
		this.discModeCombo = new System.Windows.Forms.ComboBox();
		this.discSpeedCombo = new System.Windows.Forms.ComboBox();
		this.driverDWMComboBox = new System.Windows.Forms.ComboBox();
		this.logLevelCombo = new System.Windows.Forms.ComboBox();
		this.mainCombo = new System.Windows.Forms.ComboBox();
		this.modeCombo = new System.Windows.Forms.ComboBox();
		this.optionComboBox1 = new System.Windows.Forms.ComboBox();
		this.optionComboBox2 = new System.Windows.Forms.ComboBox();
		this.optionComboBox3 = new System.Windows.Forms.ComboBox();
		this.optionComboBox4 = new System.Windows.Forms.ComboBox();
		this.priorityCombo = new System.Windows.Forms.ComboBox();
		this.priorityComboMirror = new System.Windows.Forms.ComboBox();
		this.recentPathCombo = new System.Windows.Forms.ComboBox();
		this.screenSizeCombo = new System.Windows.Forms.ComboBox();
		this.selectionCombo = new System.Windows.Forms.ComboBox();
		this.settingCombo = new System.Windows.Forms.ComboBox();
		this.sourceModeComboBox = new System.Windows.Forms.ComboBox();
		this.sourcePathCombo = new System.Windows.Forms.ComboBox();
		this.sourceTypeCombo = new System.Windows.Forms.ComboBox();
		this.speedSelect = new System.Windows.Forms.ComboBox();
		this.token = new System.Windows.Forms.ComboBox();
		this.unattendComboBox1 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox10 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox11 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox12 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox13 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox14 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox15 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox16 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox17 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox2 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox3 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox4 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox5 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox6 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox7 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox8 = new System.Windows.Forms.ComboBox();
		this.unattendComboBox9 = new System.Windows.Forms.ComboBox();
		this.aww = new System.Windows.Forms.ContextMenu();
		this.entryContextMenu = new System.Windows.Forms.ContextMenu();
		this.presetContextMenu = new System.Windows.Forms.ContextMenu();
		this.addMenu = new System.Windows.Forms.ContextMenuStrip();
		this.compMenu = new System.Windows.Forms.ContextMenuStrip();
		this.lCustomizationsContextMenu = new System.Windows.Forms.ContextMenuStrip();
		this.trayMenu = new System.Windows.Forms.ContextMenuStrip();
		this.busyStatus = new GradientLabel();
		this.burnOptionsGroup = new System.Windows.Forms.GroupBox();
		this.deviceOptionsGroup = new System.Windows.Forms.GroupBox();
		this.grpExtras = new System.Windows.Forms.GroupBox();
		this.imageOptionsGroup = new System.Windows.Forms.GroupBox();
		this.busyAnimation = new Gui.DetailPanel();
		this.detailPanel = new Gui.DetailPanel();
		this.compressProgressPanel = new Gui.ProgressPanel();
		this.copyProgress = new Gui.ProgressPanel();
		this.fileProgress = new Gui.ProgressPanel();
		this.imageProgressPanel = new Gui.ProgressPanel();
		this.progressBar = new Gui.ProgressPanel();
		this.progressPanel = new Gui.ProgressPanel();
		this.azd = new Gui.TriStateTreeView();
		this.componentTree = new Gui.TriStateTreeView();
		this.featureTree = new Gui.TriStateTreeView();
		this.trTask = new Gui.TriStateTreeView();
		this.tvDrivers = new Gui.TriStateTreeView();
		this.wizard = new Gui.Wizard();
		this.asl = new Gui.WizardPage();
		this.atv = new Gui.WizardPage();
		this.auf = new Gui.WizardPage();
		this.aum = new Gui.WizardPage();
		this.aus = new Gui.WizardPage();
		this.aut = new Gui.WizardPage();
		this.auv = new Gui.WizardPage();
		this.auz = new Gui.WizardPage();
		this.avb = new Gui.WizardPage();
		this.avc = new Gui.WizardPage();
		this.avi = new Gui.WizardPage();
		this.avn = new Gui.WizardPage();
		this.avw = new Gui.WizardPage();
		this.ayp = new Gui.WizardPage();
		this.extraPage = new Gui.WizardPage();
		this.optionsPage = new Gui.WizardPage();
		this.processPage = new Gui.WizardPage();
		this.taskPage1 = new Gui.WizardPage();
		this.taskPage2 = new Gui.WizardPage();
		this.taskPage3 = new Gui.WizardPage();
		this.taskPage4 = new Gui.WizardPage();
		this.taskPage5 = new Gui.WizardPage();
		this.taskPage6 = new Gui.WizardPage();
		this.taskPage7 = new Gui.WizardPage();
		this.taskPage8 = new Gui.WizardPage();
		this.taskSelectPage = new Gui.WizardPage();
		this.asg = new System.Windows.Forms.Label();
		this.ash = new System.Windows.Forms.Label();
		this.aso = new System.Windows.Forms.Label();
		this.asr = new System.Windows.Forms.Label();
		this.ass = new System.Windows.Forms.Label();
		this.ast = new System.Windows.Forms.Label();
		this.asu = new System.Windows.Forms.Label();
		this.asw = new System.Windows.Forms.Label();
		this.asy = new System.Windows.Forms.Label();
		this.ata = new System.Windows.Forms.Label();
		this.atb = new System.Windows.Forms.Label();
		this.atd = new System.Windows.Forms.Label();
		this.atf = new System.Windows.Forms.Label();
		this.ath = new System.Windows.Forms.Label();
		this.ati = new System.Windows.Forms.Label();
		this.atj = new System.Windows.Forms.Label();
		this.atk = new System.Windows.Forms.Label();
		this.atn = new System.Windows.Forms.Label();
		this.atp = new System.Windows.Forms.Label();
		this.atr = new System.Windows.Forms.Label();
		this.ats = new System.Windows.Forms.Label();
		this.atu = new System.Windows.Forms.Label();
		this.atx = new System.Windows.Forms.Label();
		this.aty = new System.Windows.Forms.Label();
		this.atz = new System.Windows.Forms.Label();
		this.aua = new System.Windows.Forms.Label();
		this.aub = new System.Windows.Forms.Label();
		this.auc = new System.Windows.Forms.Label();
		this.aug = new System.Windows.Forms.Label();
		this.aul = new System.Windows.Forms.Label();
		this.aun = new System.Windows.Forms.ListBox();
		this.auo = new System.Windows.Forms.Label();
		this.aup = new System.Windows.Forms.Label();
		this.auw = new System.Windows.Forms.Label();
		this.auy = new System.Windows.Forms.Label();
		this.avd = new System.Windows.Forms.Label();
		this.ave = new System.Windows.Forms.Label();
		this.avf = new System.Windows.Forms.Label();
		this.avm = new System.Windows.Forms.Label();
		this.avp = new System.Windows.Forms.Label();
		this.avu = new System.Windows.Forms.Label();
		this.avx = new System.Windows.Forms.Label();
		this.avy = new System.Windows.Forms.Label();
		this.awc = new System.Windows.Forms.Label();
		this.awd = new System.Windows.Forms.Label();
		this.awe = new System.Windows.Forms.Label();
		this.awf = new System.Windows.Forms.Label();
		this.awg = new System.Windows.Forms.Label();
		this.awi = new System.Windows.Forms.Label();
		this.awj = new System.Windows.Forms.Label();
		this.awk = new System.Windows.Forms.Label();
		this.awp = new System.Windows.Forms.Label();
		this.awr = new System.Windows.Forms.Label();
		this.awz = new System.Windows.Forms.Label();
		this.axb = new System.Windows.Forms.Label();
		this.axc = new System.Windows.Forms.Label();
		this.axp = new System.Windows.Forms.Label();
		this.axr = new System.Windows.Forms.Label();
		this.axt = new System.Windows.Forms.Label();
		this.axv = new System.Windows.Forms.Label();
		this.axw = new System.Windows.Forms.Label();
		this.axx = new System.Windows.Forms.Label();
		this.axy = new System.Windows.Forms.Label();
		this.axz = new System.Windows.Forms.Label();
		this.aya = new System.Windows.Forms.Label();
		this.ayb = new System.Windows.Forms.Label();
		this.ayc = new System.Windows.Forms.Label();
		this.ayg = new System.Windows.Forms.Label();
		this.ayh = new System.Windows.Forms.Label();
		this.ayi = new System.Windows.Forms.Label();
		this.ayn = new System.Windows.Forms.Label();
		this.ayj = new System.Windows.Forms.Label(); this.ayk = new System.Windows.Forms.Label(); this.ayl = new System.Windows.Forms.Label();
		this.bbj = new System.Windows.Forms.Label(); this.bbi = new System.Windows.Forms.Label(); this.bhw = new System.Windows.Forms.Label();
		this.ayr = new System.Windows.Forms.Label();
		this.ays = new System.Windows.Forms.Label();
		this.ayu = new System.Windows.Forms.Label();
		this.ayw = new System.Windows.Forms.Label();
		this.ayx = new System.Windows.Forms.Label();
		this.aze = new System.Windows.Forms.Label();
		this.azf = new System.Windows.Forms.Label();
		this.azj = new System.Windows.Forms.Label();
		this.azn = new System.Windows.Forms.Label();
		this.azo = new System.Windows.Forms.Label();
		this.azp = new System.Windows.Forms.Label();
		this.azr = new System.Windows.Forms.Label();
		this.azs = new System.Windows.Forms.Label();
		this.azt = new System.Windows.Forms.Label();
		this.azu = new System.Windows.Forms.Label();
		this.azv = new System.Windows.Forms.Label();
		this.azw = new System.Windows.Forms.Label();
		this.azx = new System.Windows.Forms.Label();
		this.azy = new System.Windows.Forms.Label();
		this.azz = new System.Windows.Forms.Label();
		this.baa = new System.Windows.Forms.Label();
		this.bab = new System.Windows.Forms.Label();
		this.bac = new System.Windows.Forms.Label();
		this.bad = new System.Windows.Forms.Label();
		this.bae = new System.Windows.Forms.Label();
		this.baf = new System.Windows.Forms.Label();
		this.bag = new System.Windows.Forms.Label();
		this.bah = new System.Windows.Forms.Label();
		this.bai = new System.Windows.Forms.Label();
		this.baj = new System.Windows.Forms.Label();
		this.bak = new System.Windows.Forms.Label();
		this.bal = new System.Windows.Forms.Label();
		this.ban = new System.Windows.Forms.Label();
		this.bao = new System.Windows.Forms.Label();
		this.bap = new System.Windows.Forms.Label();
		this.baq = new System.Windows.Forms.Label();
		this.bar = new System.Windows.Forms.Label();
		this.bat = new System.Windows.Forms.Label();
		this.bau = new System.Windows.Forms.Label();
		this.baw = new System.Windows.Forms.Label();
		this.bba = new System.Windows.Forms.Label();
		this.bbe = new System.Windows.Forms.Label();
		this.bbf = new System.Windows.Forms.Label();
		this.bbg = new System.Windows.Forms.Label();
		this.bbm = new System.Windows.Forms.Label();
		this.bbp = new System.Windows.Forms.Label();
		this.bbs = new System.Windows.Forms.Label();
		this.bbu = new System.Windows.Forms.Label();
		this.bbv = new System.Windows.Forms.Label();
		this.bbw = new System.Windows.Forms.Label();
		this.bbz = new System.Windows.Forms.Label();
		this.bcb = new System.Windows.Forms.Label();
		this.bcc = new System.Windows.Forms.Label();
		this.bce = new System.Windows.Forms.Label();
		this.bcm = new System.Windows.Forms.Label();
		this.bco = new System.Windows.Forms.Label();
		this.bcq = new System.Windows.Forms.Label();
		this.bcr = new System.Windows.Forms.Label();
		this.bcu = new System.Windows.Forms.Label();
		this.bcv = new System.Windows.Forms.Label();
		this.bcw = new System.Windows.Forms.Label();
		this.bcy = new System.Windows.Forms.Label();
		this.bcz = new System.Windows.Forms.Label();
		this.bdb = new System.Windows.Forms.Label();
		this.bdd = new System.Windows.Forms.Label();
		this.bde = new System.Windows.Forms.Label();
		this.bdf = new System.Windows.Forms.Label();
		this.bdg = new System.Windows.Forms.Label();
		this.bdh = new System.Windows.Forms.Label();
		this.bdj = new System.Windows.Forms.Label();
		this.bdk = new System.Windows.Forms.Label();
		this.bdm = new System.Windows.Forms.Label();
		this.bdn = new System.Windows.Forms.Label();
		this.bdo = new System.Windows.Forms.Label();
		this.bdp = new System.Windows.Forms.Label();
		this.bdq = new System.Windows.Forms.Label();
		this.bdt = new System.Windows.Forms.Label();
		this.bdu = new System.Windows.Forms.Label();
		this.bdw = new System.Windows.Forms.Label();
		this.bdy = new System.Windows.Forms.Label();
		this.bdz = new System.Windows.Forms.Label();
		this.bea = new System.Windows.Forms.Label();
		this.beb = new System.Windows.Forms.Label();
		this.bec = new System.Windows.Forms.Label();
		this.bed = new System.Windows.Forms.Label();
		this.beg = new System.Windows.Forms.Label();
		this.beh = new System.Windows.Forms.Label();
		this.bei = new System.Windows.Forms.Label();
		this.bek = new System.Windows.Forms.Label();
		this.bel = new System.Windows.Forms.Label();
		this.ben = new System.Windows.Forms.Label();
		this.bep = new System.Windows.Forms.Label();
		this.beq = new System.Windows.Forms.Label();
		this.bes = new System.Windows.Forms.Label();
		this.bet = new System.Windows.Forms.Label();
		this.bev = new System.Windows.Forms.Label();
		this.bfc = new System.Windows.Forms.Label();
		this.bfg = new System.Windows.Forms.Label();
		this.bfk = new System.Windows.Forms.Label();
		this.bfm = new System.Windows.Forms.Label();
		this.bfn = new System.Windows.Forms.Label();
		this.bfp = new System.Windows.Forms.Label();
		this.bfr = new System.Windows.Forms.Label();
		this.bft = new System.Windows.Forms.Label();
		this.bfw = new System.Windows.Forms.Label();
		this.bfx = new System.Windows.Forms.Label();
		this.bge = new System.Windows.Forms.Label();
		this.bgf = new System.Windows.Forms.Label();
		this.bgi = new System.Windows.Forms.Label();
		this.bgj = new System.Windows.Forms.Label();
		this.bgn = new System.Windows.Forms.Label();
		this.bgo = new System.Windows.Forms.Label();
		this.bgs = new System.Windows.Forms.Label();
		this.bgt = new System.Windows.Forms.Label();
		this.bgw = new System.Windows.Forms.Label();
		this.bgx = new System.Windows.Forms.Label();
		this.bhb = new System.Windows.Forms.Label();
		this.bhd = new System.Windows.Forms.Label();
		this.bhf = new System.Windows.Forms.Label();
		this.bhg = new System.Windows.Forms.Label();
		this.bhh = new System.Windows.Forms.Label();
		this.bhi = new System.Windows.Forms.Label();
		this.bhj = new System.Windows.Forms.Label();
		this.bhl = new System.Windows.Forms.Label();
		this.bhn = new System.Windows.Forms.Label();
		this.bho = new System.Windows.Forms.Label();
		this.bhr = new System.Windows.Forms.Label();
		this.bhs = new System.Windows.Forms.Label();
		this.bht = new System.Windows.Forms.Label();
		this.bhu = new System.Windows.Forms.Label();
		this.bhv = new System.Windows.Forms.Label();
		this.bhz = new System.Windows.Forms.Label();
		this.bia = new System.Windows.Forms.Label();
		this.bib = new System.Windows.Forms.Label();
		this.bie = new System.Windows.Forms.Label();
		this.big = new System.Windows.Forms.Label();
		this.bij = new System.Windows.Forms.Label();
		this.bis = new System.Windows.Forms.Label();
		this.bit = new System.Windows.Forms.Label();
		this.bix = new System.Windows.Forms.Label();
		this.burnInfoLabel = new System.Windows.Forms.Label();
		this.compNameLabel = new System.Windows.Forms.Label();
		this.componentStatusLabel = new System.Windows.Forms.Label();
		this.compPassLabel = new System.Windows.Forms.Label();
		this.compPathLabel = new System.Windows.Forms.Label();
		this.elapsedLabel = new System.Windows.Forms.Label();
		this.entryHeaderControl = new System.Windows.Forms.Label();
		this.hintPopup = new System.Windows.Forms.Label();
		this.infoTitleLabel = new System.Windows.Forms.Label();
		this.lastPath = new System.Windows.Forms.Label();
		this.lblBootType = new System.Windows.Forms.Label();
		this.lblBootUnavailable = new System.Windows.Forms.Label();
		this.lblCopyStatus = new System.Windows.Forms.Label();
		this.lblInfo = new System.Windows.Forms.Label();
		this.lblLevel = new System.Windows.Forms.Label();
		this.lblNodeInfo = new System.Windows.Forms.Label();
		this.lblResult = new System.Windows.Forms.Label();
		this.lblStatus = new System.Windows.Forms.Label();
		this.lblUpgradeHint = new System.Windows.Forms.Label();
		this.lblVersion = new System.Windows.Forms.Label();
		this.nextFieldLabel = new System.Windows.Forms.Label();
		this.nodeInfoLabel = new System.Windows.Forms.Label();
		this.presetLabel = new System.Windows.Forms.Label();
		this.statusLabel = new System.Windows.Forms.Label();
		this.taskHeader = new System.Windows.Forms.Label();
		this.titleLabel = new System.Windows.Forms.Label();
		this.firstGroupLink = new System.Windows.Forms.LinkLabel();
		this.firstLink = new System.Windows.Forms.LinkLabel();
		this.firstOptionLink = new System.Windows.Forms.LinkLabel();
		this.helpLink = new System.Windows.Forms.LinkLabel();
		this.helpLink2 = new System.Windows.Forms.LinkLabel();
		this.secondGroupLink = new System.Windows.Forms.LinkLabel();
		this.secondLink = new System.Windows.Forms.LinkLabel();
		this.secondOptionLink = new System.Windows.Forms.LinkLabel();
		this.thirdLink = new System.Windows.Forms.LinkLabel();
		this.codecListBox = new System.Windows.Forms.ListBox();
		this.lbDriverComponent = new System.Windows.Forms.ListBox();
		this.lbDriverFilter = new System.Windows.Forms.ListBox();
		this.lbDriverListFilterType = new System.Windows.Forms.ListBox();
		this.lbLanguages = new System.Windows.Forms.ListBox();
		this.lbolDriverListFilteringMethod = new System.Windows.Forms.ListBox();
		this.lbOsWinVer = new System.Windows.Forms.ListBox();
		this.asm = new System.Windows.Forms.ListView();
		this.atransinst = new System.Windows.Forms.ListView();
		this.atw = new System.Windows.Forms.ListView();
		this.axs = new System.Windows.Forms.ListView();
		this.ayv = new System.Windows.Forms.ListView();
		this.bbk = new System.Windows.Forms.ListView();
		this.bbl = new System.Windows.Forms.ListView();
		this.bhe = new System.Windows.Forms.ListView();
		this.chkTreeGeneralTweak = new System.Windows.Forms.ListView();
		this.compList = new System.Windows.Forms.ListView();
		this.driverResultList = new System.Windows.Forms.ListView();
		this.entryList = new System.Windows.Forms.ListView();
		this.featureListView = new System.Windows.Forms.ListView();
		this.fileList = new System.Windows.Forms.ListView();
		this.groupList = new System.Windows.Forms.ListView();
		this.imageListView = new System.Windows.Forms.ListView();
		this.integrationAddonsList = new System.Windows.Forms.ListView();
		this.itemsListView = new System.Windows.Forms.ListView();
		this.lbDriverList = new System.Windows.Forms.ListView();
		this.lstFiles = new System.Windows.Forms.ListView();
		this.lvItems = new System.Windows.Forms.ListView();
		this.lvOEMFiles = new System.Windows.Forms.ListView();
		this.packageList = new System.Windows.Forms.ListView();
		this.payloadList = new System.Windows.Forms.ListView();
		this.presetList = new System.Windows.Forms.ListView();
		this.resultList = new System.Windows.Forms.ListView();
		this.secondaryListView = new System.Windows.Forms.ListView();
		this.sessionTextures = new System.Windows.Forms.ListView();
		this.unattendFileList = new System.Windows.Forms.ListView();
		this.unattendListBox = new System.Windows.Forms.ListView();
		this.mBurner = new LorbeZo.MCDBControl();
		this.integrateButton = new MenuButton();
		this.entryMenuItem1 = new System.Windows.Forms.MenuItem();
		this.entryMenuItem2 = new System.Windows.Forms.MenuItem();
		this.entryMenuItem3 = new System.Windows.Forms.MenuItem();
		this.entryMenuItem4 = new System.Windows.Forms.MenuItem();
		this.presetMenuItem1 = new System.Windows.Forms.MenuItem();
		this.presetMenuItem2 = new System.Windows.Forms.MenuItem();
		this.presetMenuItem3 = new System.Windows.Forms.MenuItem();
		this.mainMenu = new System.Windows.Forms.MenuStrip();
		this.trayIcon = new System.Windows.Forms.NotifyIcon(this.components);
		this.axf = new System.Windows.Forms.NumericUpDown();
		this.axg = new System.Windows.Forms.NumericUpDown();
		this.bbq = new System.Windows.Forms.NumericUpDown();
		this.bcd = new System.Windows.Forms.NumericUpDown();
		this.bdv = new System.Windows.Forms.NumericUpDown();
		this.biu = new System.Windows.Forms.NumericUpDown();
		this.numExtraValue = new System.Windows.Forms.NumericUpDown();
		this.numIndex = new System.Windows.Forms.NumericUpDown();
		this.numIsoVerColor = new System.Windows.Forms.NumericUpDown();
		this.numMiscValue = new System.Windows.Forms.NumericUpDown();
		this.numTo = new System.Windows.Forms.NumericUpDown();
		this.numVer = new System.Windows.Forms.NumericUpDown();
		this.optionNumeric = new System.Windows.Forms.NumericUpDown();
		this.unattendNumeric1 = new System.Windows.Forms.NumericUpDown();
		this.unattendNumeric2 = new System.Windows.Forms.NumericUpDown();
		this.unattendNumeric3 = new System.Windows.Forms.NumericUpDown();
		this.unattendNumeric4 = new System.Windows.Forms.NumericUpDown();
		this.unattendNumeric5 = new System.Windows.Forms.NumericUpDown();
		this.bmTextureFiltering = new System.Windows.Forms.Panel();
		this.hintPanel1 = new System.Windows.Forms.Panel();
		this.hintPanel2 = new System.Windows.Forms.Panel();
		this.hintPanel3 = new System.Windows.Forms.Panel();
		this.iconPanel1 = new System.Windows.Forms.Panel();
		this.iconPanel2 = new System.Windows.Forms.Panel();
		this.iconPanel3 = new System.Windows.Forms.Panel();
		this.iconPanel4 = new System.Windows.Forms.Panel();
		this.infoPanel = new System.Windows.Forms.Panel();
		this.mainPanel = new System.Windows.Forms.Panel();
		this.optionPanelBottom = new System.Windows.Forms.Panel();
		this.optionPanelMiddle = new System.Windows.Forms.Panel();
		this.optionPanelTop = new System.Windows.Forms.Panel();
		this.optionsPanel = new System.Windows.Forms.Panel();
		this.pnlSecondaryOptions = new System.Windows.Forms.Panel();
		this.statusPanel = new System.Windows.Forms.Panel();
		this.taskPanel = new System.Windows.Forms.Panel();
		this.widthSource = new System.Windows.Forms.Panel();
		this.widthTarget = new System.Windows.Forms.Panel();
		this.detailsGrid = new System.Windows.Forms.PropertyGrid();
		this.optionsGrid = new System.Windows.Forms.PropertyGrid();
		this.propertyGrid = new System.Windows.Forms.PropertyGrid();
		this.unattendPropertyGrid = new System.Windows.Forms.PropertyGrid();
		this.burnTreeRadioButton = new System.Windows.Forms.RadioButton();
		this.burnImageRadioButton = new System.Windows.Forms.RadioButton();
		this.writeImageRadioButton = new System.Windows.Forms.RadioButton();
		this.eraseRadioButton = new System.Windows.Forms.RadioButton();
		this.rbADDriverFilter = new System.Windows.Forms.RadioButton();
		this.rbIntegrateNU = new System.Windows.Forms.RadioButton();
		this.rbNewDriverFilter = new System.Windows.Forms.RadioButton();
		this.compTabs = new System.Windows.Forms.TabControl();
		this.mainTabs = new System.Windows.Forms.TabControl();
		this.optionsTabs = new System.Windows.Forms.TabControl();
		this.compDetailsTab = new System.Windows.Forms.TabPage();
		this.generalTab = new System.Windows.Forms.TabPage();
		this.tpAddons = new System.Windows.Forms.TabPage();
		this.tpApplications = new System.Windows.Forms.TabPage();
		this.tpBurn = new System.Windows.Forms.TabPage();
		this.tpComponents = new System.Windows.Forms.TabPage();
		this.tpDrivers = new System.Windows.Forms.TabPage();
		this.tpIntegration = new System.Windows.Forms.TabPage();
		this.tpOptions = new System.Windows.Forms.TabPage();
		this.tpPresets = new System.Windows.Forms.TabPage();
		this.tpProcess = new System.Windows.Forms.TabPage();
		this.tpSession = new System.Windows.Forms.TabPage();
		this.tpSlice11 = new System.Windows.Forms.TabPage();
		this.tpSlice12 = new System.Windows.Forms.TabPage();
		this.tpSlice13 = new System.Windows.Forms.TabPage();
		this.tpSlice16 = new System.Windows.Forms.TabPage();
		this.tpSlice7 = new System.Windows.Forms.TabPage();
		this.tpSlice8 = new System.Windows.Forms.TabPage();
		this.tpSource = new System.Windows.Forms.TabPage();
		this.tpTasks = new System.Windows.Forms.TabPage();
		this.tpTweaks = new System.Windows.Forms.TabPage();
		this.tpUnattended = new System.Windows.Forms.TabPage();
		this.tpWizard = new System.Windows.Forms.TabPage();
		this.asv = new System.Windows.Forms.TextBox();
		this.asx = new System.Windows.Forms.TextBox();
		this.asz = new System.Windows.Forms.TextBox();
		this.autologonTextBox = new System.Windows.Forms.TextBox();
		this.avv = new System.Windows.Forms.TextBox();
		this.axh = new System.Windows.Forms.TextBox();
		this.axi = new System.Windows.Forms.TextBox();
		this.axj = new System.Windows.Forms.TextBox();
		this.axk = new System.Windows.Forms.TextBox();
		this.axl = new System.Windows.Forms.TextBox();
		this.axm = new System.Windows.Forms.TextBox();
		this.axo = new System.Windows.Forms.TextBox();
		this.axq = new System.Windows.Forms.TextBox();
		this.azg = new System.Windows.Forms.TextBox();
		this.azq = new System.Windows.Forms.TextBox();
		this.bif = new System.Windows.Forms.TextBox();
		this.bih = new System.Windows.Forms.TextBox();
		this.compCryptPass = new System.Windows.Forms.TextBox();
		this.compName = new System.Windows.Forms.TextBox();
		this.componentInfoBox = new System.Windows.Forms.TextBox();
		this.compPath = new System.Windows.Forms.TextBox();
		this.compRawPass = new System.Windows.Forms.TextBox();
		this.compRelDescr = new System.Windows.Forms.TextBox();
		this.customLabelTextBox = new System.Windows.Forms.TextBox();
		this.discDeviceBox = new System.Windows.Forms.TextBox();
		this.entryBox = new System.Windows.Forms.TextBox();
		this.integrationpassTxt = new System.Windows.Forms.TextBox();
		this.keyBox1 = new System.Windows.Forms.TextBox();
		this.keyBox2 = new System.Windows.Forms.TextBox();
		this.keyBox3 = new System.Windows.Forms.TextBox();
		this.keyBox4 = new System.Windows.Forms.TextBox();
		this.keyBox5 = new System.Windows.Forms.TextBox();
		this.keyPart1 = new System.Windows.Forms.TextBox();
		this.keyPart2 = new System.Windows.Forms.TextBox();
		this.keyPart3 = new System.Windows.Forms.TextBox();
		this.keyPart4 = new System.Windows.Forms.TextBox();
		this.keyPart5 = new System.Windows.Forms.TextBox();
		this.linkedControlA = new System.Windows.Forms.TextBox();
		this.linkedControlB = new System.Windows.Forms.TextBox();
		this.linkedControlC = new System.Windows.Forms.TextBox();
		this.nameBox = new System.Windows.Forms.TextBox();
		this.nameFilterBox = new System.Windows.Forms.TextBox();
		this.nextFieldBox = new System.Windows.Forms.TextBox();
		this.numericBox = new System.Windows.Forms.TextBox();
		this.optionTextBox1 = new System.Windows.Forms.TextBox();
		this.optionTextBox10 = new System.Windows.Forms.TextBox();
		this.optionTextBox11 = new System.Windows.Forms.TextBox();
		this.optionTextBox2 = new System.Windows.Forms.TextBox();
		this.optionTextBox3 = new System.Windows.Forms.TextBox();
		this.optionTextBox4 = new System.Windows.Forms.TextBox();
		this.optionTextBox5 = new System.Windows.Forms.TextBox();
		this.optionTextBox6 = new System.Windows.Forms.TextBox();
		this.optionTextBox7 = new System.Windows.Forms.TextBox();
		this.optionTextBox8 = new System.Windows.Forms.TextBox();
		this.optionTextBox9 = new System.Windows.Forms.TextBox();
		this.outputBox = new System.Windows.Forms.TextBox();
		this.searchTextBox = new System.Windows.Forms.TextBox();
		this.selectionBox = new System.Windows.Forms.TextBox();
		this.sourcePathTextBox = new System.Windows.Forms.TextBox();
		this.txtBootIso = new System.Windows.Forms.TextBox();
		this.txtBuild = new System.Windows.Forms.TextBox();
		this.txtCustomValue = new System.Windows.Forms.TextBox();
		this.txtDriverListCfgPath = new System.Windows.Forms.TextBox();
		this.txtExtraPath = new System.Windows.Forms.TextBox();
		this.txtIsoComment = new System.Windows.Forms.TextBox();
		this.txtIsoFile = new System.Windows.Forms.TextBox();
		this.txtIsoNote = new System.Windows.Forms.TextBox();
		this.txtIsoTitle = new System.Windows.Forms.TextBox();
		this.txtOptionValue = new System.Windows.Forms.TextBox();
		this.txtOscdimIsoName = new System.Windows.Forms.TextBox();
		this.txtOutput = new System.Windows.Forms.TextBox();
		this.txtPatchWinDir = new System.Windows.Forms.TextBox();
		this.txtProdKey = new System.Windows.Forms.TextBox();
		this.txtProdName = new System.Windows.Forms.TextBox();
		this.txtProdOrg = new System.Windows.Forms.TextBox();
		this.txtProgress = new System.Windows.Forms.TextBox();
		this.txtRunOnce = new System.Windows.Forms.TextBox();
		this.txtRunOnFirstBoot = new System.Windows.Forms.TextBox();
		this.txtSetupDir = new System.Windows.Forms.TextBox();
		this.txtUserName = new System.Windows.Forms.TextBox();
		this.txtVolumeLabel = new System.Windows.Forms.TextBox();
		this.unattendPathTextBox = new System.Windows.Forms.TextBox();
		this.elapsedTimer = new System.Windows.Forms.Timer(this.components);
		this.trayCombo = new System.Windows.Forms.ToolStripComboBox();
		this.aboutDialogMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.aboutMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.addFileMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.addFolderMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.compDeleteMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.creditsMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.exportMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.helpMenu = new System.Windows.Forms.ToolStripMenuItem();
		this.helpMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.importMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.lCustomizationsContextMenuCheckSum = new System.Windows.Forms.ToolStripMenuItem();
		this.lCustomizationsContextMenuProfileDetails = new System.Windows.Forms.ToolStripMenuItem();
		this.licenseMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuAddons = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuDrivers = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuInstallwimMod = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuIOS = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuPE = new System.Windows.Forms.ToolStripMenuItem();
		this.mnuTweaks = new System.Windows.Forms.ToolStripMenuItem();
		this.moveDownMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.moveUpMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.presetMenu = new System.Windows.Forms.ToolStripMenuItem();
		this.savedSessionsMenu = new System.Windows.Forms.ToolStripMenuItem();
		this.settingsInfoMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.supportMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.trayExitMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.trayShowMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.usageMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.versionMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.warningMenuItem = new System.Windows.Forms.ToolStripMenuItem();
		this.bfq = new System.Windows.Forms.TreeView();
		this.nodeTree = new System.Windows.Forms.TreeView();
		this.components.Add(this.mBurner);
		this.mainTabs.SuspendLayout();
		this.SuspendLayout();
		// The lists whose several columns the code sizes or reads by index; the loop below gives every
		// other list one (driverResultList and asm, whose first column the code sizes and titles, among them).
		this.entryList.Columns.AddRange(new ColumnHeader[] { new ColumnHeader(), new ColumnHeader() });
		this.integrationAddonsList.Columns.AddRange(new ColumnHeader[] { new ColumnHeader(), new ColumnHeader() });
		this.presetList.Columns.AddRange(new ColumnHeader[] { new ColumnHeader(), new ColumnHeader() });
		this.resultList.Columns.AddRange(new ColumnHeader[] { new ColumnHeader(), new ColumnHeader(), new ColumnHeader(), new ColumnHeader(), new ColumnHeader(), new ColumnHeader() });
		this.packageList.Columns.AddRange(new ColumnHeader[] { this.packageNameColumn, this.detailsColumn });
		//
		// Lists, trees and grids: details view with whole-row selection, and a larger size.
		//
		foreach (ListView list in new ListView[] {
			this.asm, this.atransinst, this.atw, this.axs, this.ayv,
			this.bbk, this.bbl, this.bhe, this.chkTreeGeneralTweak, this.compList,
			this.driverResultList, this.entryList, this.featureListView, this.fileList, this.groupList,
			this.imageListView, this.integrationAddonsList, this.itemsListView, this.lbDriverList,
			this.lstFiles, this.lvItems, this.lvOEMFiles, this.packageList,
			this.payloadList, this.presetList, this.resultList, this.secondaryListView, this.sessionTextures,
			this.unattendFileList, this.unattendListBox,
		})
		{
			list.View = View.Details;
			list.FullRowSelect = true;
			list.HideSelection = false;
			// In details view a list without a column draws none of its items.
			if (list.Columns.Count == 0)
				list.Columns.Add(string.Empty, 340);
		}
		foreach (Control box in new Control[] {
			this.azd, this.componentTree, this.featureTree, this.trTask,
			this.tvDrivers, this.codecListBox, this.lbDriverComponent, this.lbDriverFilter, this.lbDriverListFilterType,
			this.lbLanguages, this.lbolDriverListFilteringMethod, this.lbOsWinVer, this.asm, this.atransinst,
			this.atw, this.axs, this.ayv, this.bbk, this.bbl,
			this.bhe, this.chkTreeGeneralTweak, this.compList, this.driverResultList, this.entryList, this.featureListView,
			this.fileList, this.groupList, this.imageListView, this.integrationAddonsList, this.itemsListView,
			this.lbDriverList, this.lstFiles,
			this.lvItems, this.lvOEMFiles, this.packageList, this.payloadList, this.presetList,
			this.resultList, this.secondaryListView, this.sessionTextures, this.unattendFileList, this.unattendListBox,
			this.detailsGrid, this.optionsGrid, this.propertyGrid, this.unattendPropertyGrid, this.bfq,
			this.nodeTree,
		})
			box.Size = new Size(360, 160);
		// Item slots whose texts HandleLoadClick sets by index.
		this.aws.Items.AddRange(new object[] { string.Empty });
		this.bcs.Items.AddRange(new object[] { string.Empty });
		this.bfh.Items.AddRange(new object[] { string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty });
		this.bgc.Items.AddRange(new object[] { string.Empty });
		this.bgp.Items.AddRange(new object[] { string.Empty, string.Empty, string.Empty, string.Empty });
		this.bbl.Items.Add(new ListViewItem());
		this.biq.Items.Add(string.Empty);
		this.sourceModeComboBox.Items.Add(string.Empty);
		// MainForm.EntriesAndDrivers's driver source combo lists the added driver files after two fixed entries.
		this.cbDriverSource.Items.AddRange(new object[] { string.Empty, string.Empty });
		// StartBurn passes speed 0 for the speed combo's first entry, the one nothing else fills.
		this.speedSelect.Items.Add(string.Empty);
		this.speedSelect.SelectedIndex = 0;
		this.payloadList.AllowDrop = true;
		this.presetList.AllowDrop = true;
		this.compRawPass.PasswordChar = this.compCryptPass.PasswordChar = '*';
		// Item slots for the starting choices PopulateOptionsGrid selects (MainForm.Startup:453).
		this.optionComboBox1.Items.AddRange(new object[] { string.Empty, string.Empty });
		this.optionComboBox2.Items.Add(string.Empty);
		// Item slots for the choices ApplyProfile resets by index (MainForm.Profile:339-349, 388-431, 502, 698-717); nothing else fills them.
		foreach (ComboBox box in new ComboBox[] {
			this.unattendComboBox2, this.unattendComboBox3, this.unattendComboBox4, this.unattendComboBox5, this.unattendComboBox6, this.unattendComboBox7,
			this.unattendComboBox8, this.unattendComboBox9, this.unattendComboBox10, this.unattendComboBox11, this.unattendComboBox12, this.unattendComboBox13,
			this.unattendComboBox14, this.unattendComboBox15, this.autologonComboBox1, this.autologonComboBox2 })
			box.Items.AddRange(new object[] { string.Empty, string.Empty });
		this.unattendComboBox14.Items.Add(string.Empty);
		this.unattendComboBox15.Items.AddRange(new object[] { string.Empty, string.Empty, string.Empty, string.Empty });
		//
		// Menus
		//
		this.mainMenu.Items.AddRange(new ToolStripItem[] { this.presetMenu, this.savedSessionsMenu, this.mnuAddons, this.mnuTweaks, this.helpMenu });
		this.helpMenu.DropDownItems.AddRange(new ToolStripItem[] {
			this.aboutMenuItem, this.aboutDialogMenuItem, this.helpMenuItem, this.usageMenuItem, this.licenseMenuItem,
			this.versionMenuItem, this.supportMenuItem, this.warningMenuItem, this.creditsMenuItem, this.settingsInfoMenuItem });
		this.trayMenu.Items.AddRange(new ToolStripItem[] { this.trayCombo, this.trayShowMenuItem, this.trayExitMenuItem });
		this.trayIcon.ContextMenuStrip = this.trayMenu;
		this.compMenu.Items.Add(this.compDeleteMenuItem);
		this.compList.ContextMenuStrip = this.compMenu;
		// The items of these menus are added when they open (BuildContextMenu, OnContextMenuOpening,
		// OnListContextMenuOpening, OnFileContextMenuOpening).
		this.lCustomizationsListview.ContextMenuStrip = this.lCustomizationsContextMenu;
		this.addButton.ContextMenuStrip = this.addMenu;
		this.entryList.ContextMenu = this.entryContextMenu;
		this.presetList.ContextMenu = this.presetContextMenu;
		this.aww.MenuItems.AddRange(new MenuItem[] { new MenuItem(), new MenuItem(), new MenuItem() });
		//
		// Tabs and wizard pages
		//
		this.mainTabs.Dock = DockStyle.Fill;
		this.mainTabs.TabPages.AddRange(new TabPage[] {
			this.tpWizard, this.tpSource, this.tpComponents, this.tpTasks, this.tpProcess, this.tpPresets,
			this.tpSession, this.tpApplications, this.tpAddons, this.tpDrivers, this.tpTweaks, this.tpOptions,
			this.tpUnattended, this.tpIntegration, this.tpBurn, this.tpSlice7, this.tpSlice8, this.tpSlice11,
			this.tpSlice12, this.tpSlice13, this.tpSlice16,
		});
		this.optionsTabs.TabPages.Add(this.generalTab);
		this.generalTab.Controls.Add(this.optionsGrid);
		this.optionsGrid.Dock = DockStyle.Fill;
		this.compTabs.TabPages.Add(this.compDetailsTab);
		this.wizard.Dock = DockStyle.Fill;
		// The wizard shows the children of its ContentPanel as pages, in the order added.
		foreach (Control wizardPage in new Control[] {
			this.aus, this.auf, this.taskSelectPage, this.taskPage1, this.taskPage2, this.taskPage3,
			this.taskPage4, this.taskPage5, this.taskPage6, this.taskPage7, this.taskPage8, this.ayp,
			this.optionsPage, this.extraPage, this.auv, this.auz, this.avw, this.atv,
			this.aum, this.avb, this.avn, this.aut, this.avc, this.avi,
			this.asl, this.processPage,
		})
		{
			wizardPage.Dock = DockStyle.Fill;
			this.wizard.ContentPanel.Controls.Add(wizardPage);
		}
		// tpWizard
		this.tpWizard.Controls.Add(this.wizard);
		// tpSource
		PlaceControls(this.tpSource, new Control[] {
			this.updateButton, this.firstOptionCheck, this.secondOptionCheck, this.detailLevelCombo, this.logLevelCombo, this.selectionCombo,
			this.sourcePathCombo, this.titleLabel, this.secondaryListView, this.integrateButton, this.infoPanel,
			this.nameBox, this.sourcePathTextBox,
		});
		// tpComponents
		PlaceControls(this.tpComponents, new Control[] {
			this.checkAllButton, this.checkAllNodesButton, this.collapseNodesButton, this.expandNodesButton, this.invertNodesButton, this.recommendedButton,
			this.syncTreeButton, this.uncheckAllButton, this.uncheckAllNodesButton, this.componentTree,
		});
		// tpTasks
		PlaceControls(this.tpTasks, new Control[] {
			this.addCountLimitButton, this.addFilesButton, this.addScreenSizeButton, this.auxiliaryButton, this.extraButton, this.importButton,
			this.presetButton, this.propertiesButton, this.renameButton, this.searchButton, this.discOptionCheck1, this.discOptionCheck2,
			this.discOptionCheck3, this.firstSettingCheck, this.searchOptionCheck, this.secondSettingCheck, this.countLimitCombo, this.discModeCombo,
			this.discSpeedCombo, this.screenSizeCombo, this.sourceTypeCombo, this.componentStatusLabel, this.nodeInfoLabel, this.helpLink2,
			this.widthSource, this.widthTarget, this.componentInfoBox, this.discDeviceBox, this.nameFilterBox,
			this.searchTextBox, this.selectionBox, this.nodeTree,
		});
		// tpProcess
		PlaceControls(this.tpProcess, new Control[] {
			this.chkExtra, this.chkFormatOption, this.cmbBackups, this.cmbBootType, this.cmbFormat,
			this.cmbInteg, this.cmbLevel, this.cmbMode, this.cmbPriority, this.cmbSourceSelect, this.cmbTargetSelect,
			this.cmbVersion, this.grpExtras, this.fileProgress,
			this.lblBootType, this.lblBootUnavailable, this.lblCopyStatus, this.lblInfo, this.lblLevel,
			this.lblNodeInfo, this.lblUpgradeHint, this.fileList, this.optionPanelBottom, this.optionPanelMiddle, this.optionPanelTop,
			this.optionsPanel, this.propertyGrid, this.txtBuild,
		});
		// tpPresets
		PlaceControls(this.tpPresets, new Control[] {
			this.aboutInfoButton, this.chooseItemsButton, this.collapseFeaturesButton, this.editPathsButton, this.expandFeaturesButton, this.helpButton,
			this.homepageButton, this.infoButton, this.invertFeaturesButton, this.loadFileButton, this.loadLogButton, this.optionsButton,
			this.pagePanelHideButton, this.presetActionButton, this.reloadButton, this.autoCheckBox, this.priorityCombo, this.priorityComboMirror,
			this.recentPathCombo, this.settingCombo, this.featureTree, this.entryHeaderControl, this.infoTitleLabel, this.firstLink,
			this.secondLink, this.thirdLink, this.presetList, this.resultList, this.hintPanel1, this.hintPanel2,
			this.hintPanel3, this.keyPart1, this.keyPart2, this.keyPart3, this.keyPart4, this.keyPart5,
			this.numericBox, this.outputBox,
		});
		// tpSession
		PlaceControls(this.tpSession, new Control[] {
			this.aboutButton, this.addButton, this.addEntryButton, this.addItemButton, this.editEntryButton, this.moveDownButton,
			this.moveUpButton, this.refreshSectionButton, this.removeEntryButton, this.removeItemButton, this.trayButton,
			this.enableCheck, this.mainCombo, this.modeCombo, this.busyStatus, this.busyAnimation, this.nextFieldLabel,
			this.entryList, this.itemsListView, this.groupList, this.packageList, this.iconPanel1, this.iconPanel2,
			this.iconPanel3, this.iconPanel4, this.detailsGrid, this.entryBox, this.keyBox1, this.keyBox2,
			this.keyBox3, this.keyBox4, this.keyBox5, this.linkedControlA, this.linkedControlB, this.linkedControlC,
			this.nextFieldBox,
		});
		// tpApplications
		PlaceControls(this.tpApplications, new Control[] {
			this.compAddButton, this.compRemoveButton, this.compList, this.compTabs,
		});
		// tpAddons
		PlaceControls(this.tpAddons, new Control[] {
			this.customizationsAddButton, this.customizationsRemoveButton, this.integrationAddonsAdd, this.integrationAddonsRemove, this.scanFolderButton, this.integrationAddonsList,
			this.payloadList,
		});
		// tpDrivers
		PlaceControls(this.tpDrivers, new Control[] {
			this.cbDriverSource, this.cbFilterType, this.lblStatus, this.lbDriverComponent, this.lbDriverFilter, this.lbDriverListFilterType,
			this.lbolDriverListFilteringMethod, this.lbOsWinVer, this.driverResultList, this.lbDriverList, this.rbADDriverFilter, this.rbNewDriverFilter,
			this.txtDriverListCfgPath,
		});
		// tpTweaks
		PlaceControls(this.tpTweaks, new Control[] {
			this.btnOptionBrowse, this.btnPatchBrowse, this.btnPatchLoad, this.btnUseDefault, this.rkclcCLHives, this.rkclcCUHives,
			this.rkclcDefHives, this.rkclcHALHives, this.rkclcLMHives, this.rkclcOEMInfo, this.rkclcRSOP, this.rkclcUSHives,
			this.cbOptionMode, this.cbPatch, this.cbSecondaryMode, this.driverDWMComboBox, this.hintPopup, this.firstGroupLink,
			this.firstOptionLink, this.secondGroupLink, this.secondOptionLink, this.sessionTextures, this.bmTextureFiltering, this.pnlSecondaryOptions,
			this.txtCustomValue, this.txtOptionValue, this.txtPatchWinDir,
		});
		// tpOptions
		PlaceControls(this.tpOptions, new Control[] {
			this.chExtraFlag, this.chExtraValue, this.chForceLanguage, this.chInstallCustom, this.chkMakeIso, this.chMiscA,
			this.chMiscB, this.chMiscOption, this.chOutUsrO, this.chStOk, this.chSysAPC, this.chSysCopySrcBefo,
			this.chSysDrv, this.chSysIAPatch, this.chSysInte, this.chSysMSS, this.chSysPatch, this.chSysRPers,
			this.chSysRSrc, this.chTargetISO, this.cbLanguage, this.cbOscdimAllFile, this.cbOscdimBootableBoot, this.cbOscdimISOVer,
			this.cmbBuildMode, this.cmbFwEv, this.cmbHost, this.cmbIntegrateLevel, this.cmbIsoArch, this.cmbIsoHost,
			this.cmbIsoIndex, this.cmbIsoLanguage, this.cmbIsoOrg, this.cmbMiscIndexA, this.cmbMiscIndexB, this.cmbMiscItemA,
			this.cmbMiscItemB, this.cmbMiscItemC, this.cmbMiscModeB, this.cmbModeA, this.cmbModeB, this.cmbModeC,
			this.cmbRes, this.cmbUserName, this.cmoTargetDest, this.token, this.trTask,
			this.lblVersion, this.lbLanguages, this.chkTreeGeneralTweak, this.lstFiles,
			this.lvItems, this.lvOEMFiles, this.numExtraValue, this.numIndex, this.numIsoVerColor,
			this.numMiscValue, this.numTo, this.numVer, this.rbIntegrateNU, this.txtBootIso, this.txtExtraPath,
			this.txtIsoComment, this.txtIsoFile, this.txtIsoNote, this.txtIsoTitle, this.txtOscdimIsoName, this.txtProdKey,
			this.txtProdName, this.txtProdOrg, this.txtRunOnce, this.txtRunOnFirstBoot, this.txtSetupDir, this.txtUserName,
		});
		// tpUnattended
		PlaceControls(this.tpUnattended, new Control[] {
			this.autologonCheckBox, this.autologonModeCheckBox, this.nativeCheckBox1, this.nativeCheckBox2, this.nativeCheckBox3, this.nativeCheckBox4,
			this.nativeCheckBox5, this.nativeCheckBox6, this.nativeCheckBox7, this.nativeCheckBox8, this.nativeCheckBox9, this.unattendCheckBox1,
			this.unattendCheckBox10, this.unattendCheckBox11, this.unattendCheckBox2, this.unattendCheckBox3, this.unattendCheckBox4, this.unattendCheckBox5,
			this.unattendCheckBox6, this.unattendCheckBox7, this.unattendCheckBox8, this.unattendCheckBox9, this.autologonComboBox1, this.autologonComboBox2,
			this.autologonUserComboBox, this.optionComboBox1, this.optionComboBox2, this.optionComboBox3, this.optionComboBox4,
			this.sourceModeComboBox, this.unattendComboBox1, this.unattendComboBox10, this.unattendComboBox11, this.unattendComboBox12, this.unattendComboBox13,
			this.unattendComboBox14, this.unattendComboBox15, this.unattendComboBox16, this.unattendComboBox17, this.unattendComboBox2, this.unattendComboBox3,
			this.unattendComboBox4, this.unattendComboBox5, this.unattendComboBox6, this.unattendComboBox7, this.unattendComboBox8, this.unattendComboBox9,
			this.presetLabel, this.codecListBox, this.featureListView, this.imageListView,
			this.unattendFileList, this.unattendListBox, this.optionNumeric, this.unattendNumeric1, this.unattendNumeric2,
			this.unattendNumeric3, this.unattendNumeric4, this.unattendNumeric5, this.mainPanel, this.unattendPropertyGrid, this.autologonTextBox,
			this.customLabelTextBox, this.optionTextBox1, this.optionTextBox10, this.optionTextBox11, this.optionTextBox2, this.optionTextBox3,
			this.optionTextBox4, this.optionTextBox5, this.optionTextBox6, this.optionTextBox7, this.optionTextBox8, this.optionTextBox9,
			this.unattendPathTextBox,
		});
		// tpIntegration
		PlaceControls(this.tpIntegration, new Control[] {
			this.cbxAddFiles, this.cbxSysprep, this.chkAddonsV, this.chkFileCheck, this.cbxMode, this.cbxMuiLoc,
			this.tvDrivers, this.atransinst,
		});
		// burnOptionsGroup: the burn methods, in burnMethod's order; the first is checked.
		RadioButton[] burnMethods = { this.burnTreeRadioButton, this.burnImageRadioButton, this.writeImageRadioButton, this.eraseRadioButton };
		for (int i = 0; i < burnMethods.Length; i++)
		{
			burnMethods[i].Location = new Point(8, 16 + 24 * i);
			burnMethods[i].CheckedChanged += this.OnBurnMethodChanged;
			this.burnOptionsGroup.Controls.Add(burnMethods[i]);
		}
		this.burnTreeRadioButton.Checked = true;
		this.burnOptionsGroup.Height = 120;
		// tpBurn
		PlaceControls(this.tpBurn, new Control[] {
			this.btnCancel, this.burnButton, this.chkVerify, this.optionCheckBox, this.quickEraseCheckBox, this.testWriteCheckBox,
			this.speedSelect, this.burnOptionsGroup, this.deviceOptionsGroup, this.imageOptionsGroup, this.compressProgressPanel, this.imageProgressPanel,
			this.progressBar, this.burnInfoLabel, this.elapsedLabel, this.statusLabel, this.txtProgress, this.txtVolumeLabel,
		});
		// tpSlice7
		PlaceControls(this.tpSlice7, new Control[] {
			this.azd, this.ave,
		});
		// tpSlice8
		PlaceControls(this.tpSlice8, new Control[] {
			this.ask, this.auu, this.atr, this.avp,
		});
		// tpSlice11
		PlaceControls(this.tpSlice11, new Control[] {
			this.aun,
		});
		// tpSlice12
		PlaceControls(this.tpSlice12, new Control[] {
			this.avz, this.awv, this.axd, this.axe, this.baz, this.bbx,
			this.bby, this.bew, this.bim, this.biv, this.atc, this.ate,
			this.atg, this.awb, this.awo, this.awq, this.aws, this.axa,
			this.axn, this.bca, this.bcf, this.bex, this.bey,
			this.bfh, this.bfl, this.bfs, this.bfu, this.bfv,
			this.bii, this.axy, this.axs, this.bbk, this.axf,
			this.axg, this.bbq, this.bcd, this.bdv, this.biu, this.asv,
			this.asx, this.asz, this.avv, this.axh, this.axi, this.axj,
			this.axk, this.axl, this.axm, this.axo, this.axq, this.azg,
			this.azq, this.bif, this.bih,
		});
		// tpSlice13
		PlaceControls(this.tpSlice13, new Control[] {
			this.aue, this.auh, this.aui, this.auj, this.auk, this.ayo,
			this.bcg, this.asg, this.aup, this.avf, this.bhv,
			this.atw, this.ayv, this.bfq,
		});
		// tpSlice16
		PlaceControls(this.tpSlice16, new Control[] {
			this.aud, this.awh, this.azl, this.bcs, this.bcx, this.bdc,
			this.bgc, this.bgp, this.bgr, this.biq, this.ash, this.aso,
			this.asr, this.ass, this.ast, this.asu, this.asw, this.asy,
			this.ata, this.atb, this.atd, this.atf, this.ath, this.ati,
			this.atj, this.atk, this.atn, this.atp, this.ats, this.atu,
			this.atx, this.aty, this.atz, this.aua, this.aub, this.auc,
			this.aug, this.aul, this.auo, this.auw, this.auy, this.avd,
			this.avm, this.avu, this.avx, this.avy, this.awc, this.awd,
			this.awe, this.awf, this.awg, this.awi, this.awj, this.awk,
			this.awp, this.awr, this.awz, this.axb, this.axc, this.axp,
			this.axr, this.axt, this.axv, this.axw, this.axx, this.axz,
			this.aya, this.ayb, this.ayc, this.ayg, this.ayh, this.ayi,
			this.ayn, this.ayr, this.ays, this.ayu, this.ayw, this.ayx,
			this.aze, this.azf, this.azj, this.azn, this.azo, this.azp,
			this.azr, this.azs, this.azt, this.azu, this.azv, this.azw,
			this.azx, this.azy, this.azz, this.baa, this.bab, this.bac,
			this.bad, this.bae, this.baf, this.bag, this.bah, this.bai,
			this.baj, this.bak, this.bal, this.ban, this.bao, this.bap,
			this.baq, this.bar, this.bat, this.bau, this.baw, this.bba,
			this.bbe, this.bbf, this.bbg, this.bbm, this.bbp, this.bbs,
			this.bbu, this.bbv, this.bbw, this.bbz, this.bcb, this.bcc,
			this.bce, this.bcm, this.bco, this.bcq, this.bcr, this.bcu,
			this.bcv, this.bcw, this.bcy, this.bcz, this.bdb, this.bdd,
			this.bde, this.bdf, this.bdg, this.bdh, this.bdj, this.bdk,
			this.bdm, this.bdn, this.bdo, this.bdp, this.bdq, this.bdt,
			this.bdu, this.bdw, this.bdy, this.bdz, this.bea, this.beb,
			this.bec, this.bed, this.beg, this.beh, this.bei, this.bek,
			this.bel, this.ben, this.bep, this.beq, this.bes, this.bet,
			this.bev, this.bfc, this.bfg, this.bfk, this.bfm, this.bfn,
			this.bfp, this.bfr, this.bft, this.bfw, this.bfx, this.bge,
			this.bgf, this.bgi, this.bgj, this.bgn, this.bgo, this.bgs,
			this.bgt, this.bgw, this.bgx, this.bhb, this.bhd, this.bhf,
			this.bhg, this.bhh, this.bhi, this.bhj, this.bhl, this.bhn,
			this.bho, this.bhr, this.bhs, this.bht, this.bhu, this.bhz,
			this.bia, this.bib, this.bie, this.big, this.bij, this.bis,
			this.bit, this.bix, this.asm, this.bbl, this.bhe,
			this.ayj, this.ayk, this.ayl, this.bbj, this.bbi, this.bhw,
		});
		// taskSelectPage
		PlaceControls(this.taskSelectPage, new Control[] {
			this.checkAllTasksButton, this.uncheckAllTasksButton, this.chkBootImage, this.chkComponents, this.chkIntegrate, this.chkOptions,
			this.chkSettings, this.chkShowAll, this.chkSkip, this.chkTweaks, this.chkUnattended, this.taskCheck1,
			this.taskCheck2, this.taskCheck3, this.taskCheck4, this.taskCheck5, this.taskCheck6, this.taskCheck7,
			this.taskCheck8, this.taskCheck9, this.taskHeader, this.taskPanel,
		});
		// processPage
		PlaceControls(this.processPage, new Control[] {
			this.btnAction, this.detailPanel, this.copyProgress, this.progressPanel, this.lastPath,
			this.lblResult, this.helpLink, this.statusPanel, this.txtOutput,
		});
		// optionsPage
		PlaceControls(this.optionsPage, new Control[] {
			this.editOptionsButton, this.reloadOptionsButton, this.settingsButton, this.optionsTabs,
		});
		// compDetailsTab
		PlaceControls(this.compDetailsTab, new Control[] {
			this.ckShowPasswords, this.compHidePass, this.componentopDownloadChkbox, this.componentopEssentialChkbox, this.componentopInitializeChkbox, this.compGroup,
			this.compParent, this.compNameLabel, this.compPassLabel, this.compPathLabel, this.compCryptPass, this.compName,
			this.compPath, this.compRawPass, this.compRelDescr, this.integrationpassTxt,
		});
		this.compDetailsTab.Enabled = false;
		// What acts on the selected item starts disabled; the lists' selection handlers enable it.
		this.editEntryButton.Enabled = this.removeEntryButton.Enabled = this.moveUpButton.Enabled = this.moveDownButton.Enabled = false;
		this.moveUpMenuItem.Enabled = this.moveDownMenuItem.Enabled = this.compDeleteMenuItem.Enabled = false;
		this.compRemoveButton.Enabled = this.integrationAddonsRemove.Enabled = this.presetActionButton.Enabled = false;
		//
		// Events
		//
		this.wizard.ExitRequested += this.OnExitRequested;
		this.wizard.StopRequested += this.OnStopRequested;
		this.wizard.PageChanging += this.ValidateNavigation;
		this.tvStruct.MouseMove += this.OnTreeMouseMove;
		this.tvStruct.MouseEnter += this.FocusTree;
		this.processPage.Leave += this.OnPanelClosed;
		this.processPage.Enter += this.OnStartClicked;
		this.processPage.Enter += this.OnPanelShown;
		this.optionsPage.Leave += this.HideOptionPanels;
		this.Load += this.HandleLoadClick;
		// OnFormLoad's preset menu (mode 6) lists the presetNames of the last scan of the presets
		// folder, so the scan runs first.
		this.Load += delegate { this.ReloadRecentMenus(); };
		this.Load += this.OnFormLoad;
		this.Shown += this.RefreshAfterLoad;
		this.Shown += delegate { this.ProcessCommandLine(); };
		this.chkComponents.CheckedChanged += this.OnOptionsChanged;
		this.chkSettings.CheckedChanged += this.OnOptionsChanged;
		this.chkTweaks.CheckedChanged += this.OnOptionsChanged;
		this.chkIntegrate.CheckedChanged += this.OnOptionsChanged;
		this.chkUnattended.CheckedChanged += this.OnOptionsChanged;
		this.chkOptions.CheckedChanged += this.OnOptionsChanged;
		this.chkBootImage.CheckedChanged += this.OnOptionsChanged;
		this.taskSelectPage.Enter += this.OnModeSwitched;
		this.taskSelectPage.Enter += this.HidePanels;
		this.helpLink.LinkClicked += this.OnHelpLinkClicked;
		this.taskPage3.Enter += this.OnPauseClicked;
		this.burnButton.Click += this.StartBurn;
		this.aud.SelectedIndexChanged += this.HandleLoadClick;
		this.auu.Click += this.OnActionButtonClick;
		this.keyBox4.TextChanged += this.OnFirstBoxTextChanged;
		this.keyBox5.TextChanged += this.OnSecondBoxTextChanged;
		this.keyBox2.KeyPress += this.OnBoxKeyPress;
		this.keyBox3.KeyPress += this.OnBoxKeyPress;
		this.keyBox4.KeyPress += this.OnBoxKeyPress;
		this.keyBox5.KeyPress += this.OnBoxKeyPress;
		this.nextFieldLabel.Click += this.FocusSecondaryField;
		this.iconPanel1.Paint += this.PaintIconOne;
		this.iconPanel2.Paint += this.PaintIconTwo;
		this.iconPanel3.Paint += this.PaintIconThree;
		this.iconPanel4.Paint += this.PaintIconFour;
		this.presetsList.KeyDown += this.OnListKeyDown;
		this.packageList.KeyDown += this.OnFirstListKeyDown;
		this.payloadList.KeyDown += this.OnSecondListKeyDown;
		this.addEntryButton.Click += this.AddListEntry;
		this.removeEntryButton.Click += this.HandleListDelete;
		this.entryBox.KeyDown += this.OnEnterKeyPressed;
		this.entryBox.TextChanged += this.UpdateAddButtonState;
		this.entryList.SelectedIndexChanged += this.UpdateMoveButtons2;
		this.moveDownButton.Click += this.MoveEntryDown;
		this.moveUpButton.Click += this.MoveEntryUp;
		this.reloadOptionsButton.Click += this.OnRefreshClicked;
		this.optionsPage.Enter += this.ShowSelectedObjectProperties;
		this.optionsTabs.Leave += this.CheckTabSwitchWarning;
		this.trayShowMenuItem.Click += this.OnShowWindowClicked;
		this.trayExitMenuItem.Click += this.OnExitClicked;
		this.trayCombo.SelectedIndexChanged += this.SyncSelectedIndex;
		this.trayIcon.MouseClick += this.OnTrayIconMouseClick;
		this.settingsButton.Click += this.OnSettingsClicked;
		this.editOptionsButton.Click += this.EditOptions;
		this.editEntryButton.Click += this.EditSelectedEntry;
		this.optionsTabs.SelectedIndexChanged += this.OnTabSelected;
		this.trayButton.Click += this.OnShowFromTray;
		this.enableCheck.CheckedChanged += this.UpdateDependentControls;
		this.refreshSectionButton.Click += this.OnRefreshSection;
		this.moveUpMenuItem.Click += this.MoveItemUp;
		this.moveDownMenuItem.Click += this.MoveItemDown;
		this.addFileMenuItem.Click += this.OnAddFileClicked;
		this.addFolderMenuItem.Click += this.OnAddFolderClicked;
		this.addButton.MouseUp += this.OnContextMenuOpening;
		this.itemsListView.SelectedIndexChanged += this.UpdateSelectionDetails;
		// Runs once UpdateSelectionDetails has given the grid the selected items; wired to the grid's
		// SelectedObjectsChanged it would run again on each of its own Refresh() calls.
		this.itemsListView.SelectedIndexChanged += this.ApplyReadOnlyToSelection;
		this.payloadList.SelectedIndexChanged += this.UpdateMoveButtons;
		this.addItemButton.Click += this.OnSwitchToDetails;
		this.removeItemButton.Click += this.OnClearSelection;
		this.detailsGrid.PropertyValueChanged += this.OnPropertyChanged;
		this.detailsGrid.KeyDown += this.OnGridKeyDown;
		this.groupList.Enter += this.OnListFocusChanged;
		this.payloadList.DragDrop += this.OnFileDrop;
		this.payloadList.DragEnter += this.OnFileDragEnter;
		this.presetList.DragDrop += this.OnFileDropAdd;
		this.presetList.DragOver += this.OnFileDragOver;
		this.checkAllTasksButton.Click += this.OnCheckAllClicked;
		this.uncheckAllTasksButton.Click += this.OnUncheckAllClicked;
		this.packageList.Resize += this.OnResize;
		this.aboutButton.Click += this.OnAboutClicked;
		this.componentTree.MouseDown += this.OnTreeMouseDown2;
		this.presetActionButton.Click += this.OnRenameClicked;
		this.invertFeaturesButton.Click += this.InvertTreeChecks;
		this.reloadButton.Click += this.OnReloadClick;
		this.expandFeaturesButton.Click += this.OnExpandAllClick2;
		this.collapseFeaturesButton.Click += this.OnCollapseAllClick2;
		this.entryList.DoubleClick += this.OnCycleStateClick;
		this.entryList.Resize += this.OnResizeColumns;
		this.entryList.ColumnClick += this.OnColumnClick;
		this.aboutInfoButton.Click += this.OnShowAboutClick;
		this.searchTextBox.KeyDown += this.OnSearchKeyDown;
		this.searchButton.Click += this.OnSearchClick;
		this.optionsButton.Click += this.OnUpdateCheck;
		this.loadFileButton.Click += this.OnLoadFileClick;
		this.pagePanelHideButton.Click += this.OnHidePanels;
		this.presetList.ItemActivate += this.OnActivateSelection;
		this.presetList.SelectedIndexChanged += this.OnSelectionChanged;
		this.importButton.Click += this.OnImportFileClick;
		this.presetMenuItem1.Click += this.OnOpenSelectedClick;
		this.presetMenuItem2.Click += this.OnExportSelectedFile;
		this.presetMenuItem3.Click += this.OnDeleteClick;
		this.entryContextMenu.Popup += this.OnListContextMenuOpening;
		this.presetContextMenu.Popup += this.OnFileContextMenuOpening;
		this.entryMenuItem1.Click += this.OnMarkSelectedDone;
		this.entryMenuItem2.Click += this.OnMarkSelectedPartial;
		this.entryMenuItem3.Click += this.OnMarkSelectedFlagged;
		this.entryMenuItem4.Click += this.OnMarkSelectedNone;
		this.loadLogButton.Click += this.OnLoadLogFile;
		this.numericBox.TextChanged += this.OnValidateNumericInput;
		this.priorityCombo.SelectedIndexChanged += this.OnSyncSelectionIndex;
		this.featureTree.AfterSelect += this.OnTreeAfterSelect2;
		this.infoButton.Click += this.OnShowInfoClick;
		this.editPathsButton.Click += this.OnEditPathsClick;
		this.resultList.DoubleClick += this.OnOpenItemLinkClick;
		this.entryList.KeyPress += this.OnKeyPressSpace;
		this.helpButton.Click += this.OnShowHelpDialog;
		this.chooseItemsButton.Click += this.OnChooseItemsClick;
		this.resultList.Resize += this.OnResizeResultColumns;
		this.resultList.ColumnClick += this.OnResultColumnClick;
		this.homepageButton.Click += this.OnOpenHomepageClick;
		this.checkAllNodesButton.Click += this.OnCheckAllNodes;
		this.uncheckAllNodesButton.Click += this.OnUncheckAllNodes;
		this.invertNodesButton.Click += this.OnInvertNodeChecks;
		this.expandNodesButton.Click += this.OnExpandAllNodes;
		this.collapseNodesButton.Click += this.OnCollapseAllNodes;
		this.firstLink.LinkClicked += this.OnFirstLinkClicked;
		this.secondLink.LinkClicked += this.OnSecondLinkClicked;
		this.thirdLink.LinkClicked += this.OnThirdLinkClicked;
		this.presetList.Resize += this.OnResizeFileColumns;
		this.keyPart1.TextChanged += this.OnSplitKeyTextChanged;
		this.keyPart2.TextChanged += this.OnKeyPartTwoChanged;
		this.keyPart3.TextChanged += this.OnKeyPartThreeChanged;
		this.updateButton.Click += this.OnUpdateClick;
		this.lAddonsListview.ColumnClick += this.SortByColumn;
		this.customizationsRemoveButton.Click += this.HandleRemoveClick;
		this.lCustomizationsContextMenuCheckSum.Click += this.ShowHashReport;
		this.cbPatch.SelectedIndexChanged += this.UpdateControlStates;
		this.customizationsAddButton.Click += this.AddFilesFromDialog;
		this.aboutMenuItem.Click += this.ShowAbout;
		this.lCustomizationsListview.MouseUp += this.BuildContextMenu;
		// The same menu offers the update queue's move entries, which UpdateMoveButtons enables.
		this.lCustomizationsListview.MouseUp += delegate
		{
			if (this.lCustomizationsContextMenu.Items.Count > 0)
				this.lCustomizationsContextMenu.Items.AddRange(new ToolStripItem[] { this.moveUpMenuItem, this.moveDownMenuItem });
		};
		this.compAddButton.Click += this.OnAddClick;
		this.compRemoveButton.Click += this.DeleteSelectedEntry;
		this.compDeleteMenuItem.Click += this.DeleteSelectedEntry;
		this.ckShowPasswords.CheckedChanged += this.TogglePasswordMask;
		this.helpMenuItem.Click += this.ShowHelp;
		this.compHidePass.CheckedChanged += this.ToggleEntryInputs;
		this.compPath.TextChanged += this.ValidateEntryName;
		this.compList.SelectedIndexChanged += this.LoadSelectedEntry;
		this.compRelDescr.TextChanged += this.SaveEntryField;
		this.compName.TextChanged += this.ValidateTitleInput;
		this.componentopDownloadChkbox.CheckedChanged += this.SaveCheckboxFlag;
		this.componentopInitializeChkbox.CheckedChanged += this.SaveEntryEnabled;
		this.componentopEssentialChkbox.CheckedChanged += this.SaveEntryOption;
		this.compGroup.SelectedIndexChanged += this.SaveEntryCategory;
		this.compRawPass.TextChanged += this.ValidatePasswordMatch;
		this.compCryptPass.TextChanged += this.ValidatePasswordMatch;
		this.compList.KeyDown += this.DeleteEntryOnKey;
		this.integrationAddonsAdd.Click += this.AddSingleFile;
		this.integrationAddonsRemove.Click += this.RemoveSelectedFiles;
		this.integrationAddonsList.SelectedIndexChanged += this.UpdateRemoveButton;
		this.taskPage7.Enter += this.SortByDefaultColumn;
		this.integrationAddonsList.KeyDown += this.DeleteFilesOnKey;
		this.scanFolderButton.Click += this.ScanWorkingDirectory;
		this.cbOptionMode.SelectedIndexChanged += this.UpdateOptionButtons;
		this.cbSecondaryMode.SelectedIndexChanged += this.UpdateSecondaryOptions;
		this.usageMenuItem.Click += this.ShowUsageNotice;
		this.licenseMenuItem.Click += this.ShowLicenseInfo;
		this.versionMenuItem.Click += this.ShowVersionInfo;
		this.supportMenuItem.Click += this.ShowSupportInfo;
		this.warningMenuItem.Click += this.ShowWarningInfo;
		this.creditsMenuItem.Click += this.ShowCreditsInfo;
		this.settingsInfoMenuItem.Click += this.ShowSettingsInfo;
		this.driverDWMComboBox.SelectedIndexChanged += this.UpdatePanelVisibility;
		this.txtCustomValue.TextChanged += this.UpdateSubmitState;
		this.txtCustomValue.TextChanged += this.FilterDigitsInput;
		this.txtOptionValue.TextChanged += this.FilterLettersInput;
		this.pnlSecondaryOptions.Paint += this.OnPanelPaint;
		this.integrationAddonsList.Resize += this.ResizeListColumns;
		this.cbDriverSource.SelectedIndexChanged += this.OnFilterSelectionChanged;
		this.lbDriverList.ColumnClick += this.SortAlternateList;
		this.rkclcCUHives.MouseLeave += this.HideTooltip;
		this.rkclcDefHives.MouseLeave += this.HideTooltip;
		this.rkclcLMHives.MouseLeave += this.HideTooltip;
		this.rkclcOEMInfo.MouseLeave += this.HideTooltip;
		this.rkclcCLHives.MouseLeave += this.HideTooltip;
		this.rkclcUSHives.MouseLeave += this.HideTooltip;
		this.rkclcHALHives.MouseLeave += this.HideTooltip;
		this.rkclcRSOP.MouseLeave += this.HideTooltip;
		this.rkclcCUHives.MouseEnter += this.ShowTipForFirst;
		this.rkclcDefHives.MouseEnter += this.ShowTipForSecond;
		this.rkclcLMHives.MouseEnter += this.ShowTipForThird;
		this.rkclcOEMInfo.MouseEnter += this.ShowTipForFourth;
		this.rkclcCLHives.MouseEnter += this.ShowTipForFifth;
		this.rkclcUSHives.MouseEnter += this.ShowTipForSixth;
		this.rkclcHALHives.MouseEnter += this.ShowTipForSeventh;
		this.rkclcRSOP.MouseEnter += this.ShowTipForEighth;
		this.cbFilterType.SelectedIndexChanged += this.WarnOnFilterMismatch;
		this.lbDriverListFilterType.SelectedIndexChanged += this.UpdateDependentControls2;
		this.sessionTextures.KeyDown += this.SelectAllOnCtrlA;
		this.firstGroupLink.Click += this.ToggleFirstGroup;
		this.firstOptionLink.Click += this.ToggleFirstOption;
		this.secondGroupLink.Click += this.ToggleSecondGroup;
		this.secondOptionLink.Click += this.ToggleSecondOption;
		this.driverResultList.KeyDown += this.ForwardKeyToList;
		this.driverResultList.Resize += this.ResizeFirstColumn;
		this.elapsedTimer.Tick += this.OnProgressTick;
		this.taskPage5.Enter += this.OnShowMenuEleven;
		this.addFilesButton.Click += this.OnAddFilesClick;
		this.aboutDialogMenuItem.Click += this.OnAboutClick;
		this.propertiesButton.Click += this.OnPropertiesClick;
		this.taskCheck1.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck2.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck3.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck4.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck5.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck6.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck7.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck8.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskCheck9.CheckedChanged += this.OnOptionCheckedChanged;
		this.taskPage2.Enter += this.OnShowMenuThree;
		this.searchOptionCheck.CheckedChanged += this.UpdateSearchButtons;
		this.helpLink2.LinkClicked += this.OnHelpLinkClicked2;
		this.nodeTree.AfterSelect += this.OnTreeAfterSelect;
		this.nodeTree.MouseDown += this.OnTreeMouseDown;
		this.taskPage4.Enter += this.OnShowMenuNine;
		this.nameFilterBox.TextChanged += this.UpdateRenameButton;
		this.addScreenSizeButton.Click += this.OnAddPairClick;
		this.addCountLimitButton.Click += this.OnAddSingleClick;
		this.renameButton.Click += this.OnRenameProfileClick;
		this.checkAllButton.Click += this.OnExpandAllClick;
		this.uncheckAllButton.Click += this.OnCollapseAllClick;
		this.recommendedButton.Click += this.OnExpandTopLevelClick;
		this.syncTreeButton.Click += this.OnSyncTreeClick;
		this.taskPage2.Resize += this.OnLayoutRefresh;
		this.componentStatusLabel.Paint += this.PaintStatusLine;
		this.widthSource.SizeChanged += this.OnResizeWidthChanged;
		this.mBurner.OnEraseDone += this.ReportVerifyStatus;
		this.mBurner.OnWriteDone += this.ReportVerifyResult;
		this.mBurner.OnVerifyDone += this.ReportDiscStatus;
		this.mBurner.OnSmartReferencesGenDone += this.BurnAfterReferences;
		//
		// MainForm
		//
		this.AutoScaleBaseSize = new Size(5, 13);
		this.ClientSize = new Size(800, 600);
		this.Controls.Add(this.mainTabs);
		this.Controls.Add(this.mainMenu);
		this.MainMenuStrip = this.mainMenu;
		this.Name = "MainForm";
		this.mainTabs.ResumeLayout(false);
		this.ResumeLayout(false);
		this.PerformLayout();
	}

	/// <summary>
	/// Lays the controls out left to right in rows across a 760-pixel width, in the order given,
	/// and numbers their tab order the same way.
	/// </summary>
	private static void PlaceControls(ScrollableControl parent, Control[] controls)
	{
		int x = 8, y = 8, rowHeight = 0;
		for (int i = 0; i < controls.Length; i++)
		{
			Control control = controls[i];
			if (x > 8 && x + control.Width > 768)
			{
				x = 8;
				y += rowHeight + 6;
				rowHeight = 0;
			}
			control.Location = new Point(x, y);
			control.TabIndex = i;
			parent.Controls.Add(control);
			x += control.Width + 8;
			rowHeight = Math.Max(rowHeight, control.Height);
		}
		parent.AutoScroll = true;
	}
	#endregion
}

/// <summary>
/// A button that opens its drop-down menu below itself when clicked (integrateButton).
/// </summary>
public sealed class MenuButton : System.Windows.Forms.Button
{
	private readonly ContextMenuStrip menu = new ContextMenuStrip();

	public ContextMenuStrip Menu { get { return menu; } }

	protected override void OnClick(EventArgs e)
	{
		base.OnClick(e);
		menu.Show(this, new Point(0, Height));
	}
}
