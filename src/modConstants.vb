#Region "Options"
Option Strict On
Option Explicit On
#End Region

Imports System.Runtime.CompilerServices
Imports System.Environment
Imports Microsoft.VisualBasic.FileIO.FileSystem

Module modConstants

    'Aquesta constant conte la versió del programari
    Friend Const VERSIO_FENVIRIO As String = "1.6.1"

    'constants que identifiquen alguns dispositius per a poder establir
    'operacions diferents per a aquests models
    'observeu que el programari no s'ha previst per a realitzar sempre
    'operacions genèriques, sino operacions específiques per a alguns
    'models, per tant, caldrà canviar el programari per a cada tipus
    'de device que s'afegeixi al programa. Per tant, defineixo aquí
    'una sèrie de constants inalterables que identifiquen cada tipus
    'de device.

    'en primer lloc definim quants modificadors de versió de FW hauran
    'estat validats en models per a cada tipus de device

    Friend Const N_MODIF_TROM_SNI As Integer = 2 'darrer valor validat
    ''' <summary>
    ''' Each N_MODIF_ value is the highest modifier index and is used directly as an array upper
    ''' bound in the vLimit and Add tables below. A value of n allows modifiers 0 to n, so raising
    ''' one resizes every table built on it.
    ''' </summary>
    Friend Const N_MODIF_FW_SNI As Integer = 0   'darrer valor validat
    Friend Const N_MODIF_TROM_SAA As Integer = 2 'darrer valor validat
    Friend Const N_MODIF_FW_SAA As Integer = 0   'darrer valor validat
    Friend Const N_MODIF_FW_SAB As Integer = 0   'darrer valor validat
    ''' <summary>
    ''' -1 means no modifier slot at all. Used as an upper bound, it makes the last dimension of
    ''' vLimitFW_SAC empty.
    ''' </summary>
    Friend Const N_MODIF_FW_SAC As Integer = -1 'cap modificació
    Friend Const N_MODIF_TROM_SAD As Integer = 5  'darrer valor validat
    Friend Const N_MODIF_FW_SAD As Integer = 1   'darrer valor validat
    Friend Const N_MODIF_TROM_SAJ As Integer = 3 'darrer valor validat
    Friend Const N_MODIF_FW_SAJ As Integer = 0   'darrer valor validat
    Friend Const N_MODIF_FW_SVI As Integer = -1 'substituit pel SRI por a RS485
    Friend Const N_MODIF_FW_SVH As Integer = 0 'substituit pel SRH por a RS485
    Friend Const N_MODIF_FW_SVC As Integer = -1 'substituit pel SRC por a RS485
    Friend Const N_MODIF_FW_SHA As Integer = -1 'substituit pel SRA por a RS485
    Friend Const N_MODIF_FW_SHG As Integer = -1 'substituit pel SRG por a RS485
    Friend Const N_MODIF_FW_SVA As Integer = 0   'darrer valor validat
    Friend Const N_MODIF_FW_SVO As Integer = 0   'darrer valor validat
    Friend Const N_MODIF_FW_SVP As Integer = 0   'darrer valor validat

    'nombre de tipus de dispositius
    Friend Const N_MAX_TIPUS_DISP As Integer = 14

    '---sniffer analogic
    Friend Const M_NUM_GAMES_SNI As Integer = 1 'variable Gama
    Friend Const SNI_GAMA80N As Integer = 0

    '---termocomptador analogic
    Friend Const M_NUM_GAMES_SAA As Integer = 7  'variable Gama
    ''' <summary>
    ''' Gama constants are 0-based, and M_NUM_GAMES_x is their count, so the last gama is
    ''' M_NUM_GAMES_x - 1. Here SAA_GAMA10A = 6 for 7 gamas, yet the vLimit tables give the gama
    ''' dimension one extra slot.
    ''' </summary>
    Friend Const SAA_GAMA2MA As Integer = 0
    Friend Const SAA_GAMAA02 As Integer = 1
    Friend Const SAA_GAMAA20 As Integer = 2
    Friend Const SAA_GAMAA25 As Integer = 3
    Friend Const SAA_GAMA1A As Integer = 4
    Friend Const SAA_GAMA5A As Integer = 5
    Friend Const SAA_GAMA10A As Integer = 6

    '---termocomptador
    Friend Const M_NUM_GAMES_SAB As Integer = 7  'variable Gama
    Friend Const SAB_GAMA2MA As Integer = 0
    Friend Const SAB_GAMAA02 As Integer = 1
    Friend Const SAB_GAMAA20 As Integer = 2
    Friend Const SAB_GAMAA25 As Integer = 3
    Friend Const SAB_GAMA1A As Integer = 4
    Friend Const SAB_GAMA5A As Integer = 5
    Friend Const SAB_GAMA10A As Integer = 6

    '---termocamera
    Friend Const M_NUM_GAMES_SAC As Integer = 1 'variable Gama
    Friend Const SAC_GAMAV10 As Integer = 0

    '---termòstat
    Friend Const M_NUM_GAMES_SAD As Integer = 1 'variable Gama
    Friend Const SAD_GAMAV10 As Integer = 0

    '---detector prox-inductiu
    Friend Const M_NUM_GAMES_SAJ As Integer = 1  'variable Gama
    Friend Const SAJ_GAMAA02 As Integer = 0

    '---sniffer vibròmetre analògic
    Friend Const M_NUM_GAMES_SVA As Integer = 7

    ''' <summary>
    ''' vLimitFW_SVA is the only table bounded by M_NUM_GAMES_SVA - 1, so these seven values fill
    ''' its gama dimension exactly.
    ''' </summary>
    Friend Const SVA_GAMA24 As Integer = 0
    Friend Const SVA_GAMA48 As Integer = 1
    Friend Const SVA_GAMA110 As Integer = 2
    Friend Const SVA_GAMA230 As Integer = 3
    Friend Const SVA_GAMA400 As Integer = 4
    Friend Const SVA_GAMA440 As Integer = 5
    Friend Const SVA_GAMA500 As Integer = 6

    '---sniffer acelerometre corrent 12-125v
    Friend Const M_NUM_GAMES_SVC As Integer = 5

    Friend Const SVC_GAMA12 As Integer = 0
    Friend Const SVC_GAMA24 As Integer = 1
    Friend Const SVC_GAMA48 As Integer = 2
    Friend Const SVC_GAMA72 As Integer = 3
    Friend Const SVC_GAMA125 As Integer = 4

    '---sniffer velocitat oli
    Friend Const M_NUM_GAMES_SVH As Integer = 1

    Friend Const SVH_GAMA500 As Integer = 0

    '---sniffer velocitat interruptor
    Friend Const M_NUM_GAMES_SVI As Integer = 1

    Friend Const SVI_GAMA500 As Integer = 0

    '---sniffer velocitat aire
    Friend Const M_NUM_GAMES_SVO As Integer = 6

    Friend Const SVO_GAMA110 As Integer = 0
    Friend Const SVO_GAMA230 As Integer = 1
    Friend Const SVO_GAMA400 As Integer = 2
    Friend Const SVO_GAMA440 As Integer = 3
    Friend Const SVO_GAMA500 As Integer = 4
    Friend Const SVO_GAMA690 As Integer = 5

    '---sniffer velocitat proximitat
    Friend Const M_NUM_GAMES_SVP As Integer = 5

    Friend Const SVP_GAMA110 As Integer = 0
    Friend Const SVP_GAMA230 As Integer = 1
    Friend Const SVP_GAMA400 As Integer = 2
    Friend Const SVP_GAMA440 As Integer = 3
    Friend Const SVP_GAMA500 As Integer = 4

    '---sonda ambiental per a humitat
    Friend Const M_NUM_GAMES_SHA As Integer = 1

    Friend Const SHA_10K As Integer = 0

    '---sonda ambiental per a humitat
    Friend Const M_NUM_GAMES_SHG As Integer = 1

    Friend Const SHG_NOGAMA As Integer = 0


    'aquestes són les constants que indiquen la informació que es canviarà per al tipus de device
    'el valor és el bit al Modificador

    Friend Const SAA_MASC_INTENSITATg_1a_5a As Integer = 1
    ''' <summary>
    ''' This has the same value as SAA_MASC_INTENSITATg_1a_5a, so a modifier with bit 1 set matches
    ''' both names. The same sharing occurs in the SAC, SAD and SAJ groups below.
    ''' </summary>
    Friend Const SAA_MASC_SGNOFFSET As Integer = 1

    Friend Const SAC_MASC_INTENSITATg_100mv As Integer = 1
    Friend Const SAC_MASC_SGNOFFSET As Integer = 1
    Friend Const SAC_MASC_SHUNT As Integer = 4

    Friend Const SAD_MASC_INTENSITATg_1a_5a As Integer = 1
    ''' <summary>
    ''' Defined from the 1a_5a mask rather than as its own literal, so the two names always test the
    ''' same bit.
    ''' </summary>
    Friend Const SAD_MASC_INTENSITATg_100mv As Integer = SAD_MASC_INTENSITATg_1a_5a
    Friend Const SAD_MASC_SGNOFFSET As Integer = 1
    Friend Const SAD_MASC_FREQUENCIA As Integer = 2
    Friend Const SAD_MASC_SHUNT As Integer = 4

    ''' <summary>
    ''' CAPACITAT and SGNOFFSET share the value 1, and VOLUM and PROPORCIO share 4. No SAJ mask uses
    ''' 16.
    ''' </summary>
    Friend Const SAJ_MASC_CAPACITAT As Integer = 1
    Friend Const SAJ_MASC_VOLUM As Integer = 4
    Friend Const SAJ_MASC_TEMPERATURA As Integer = 8
    Friend Const SAJ_MASC_RESISTENCIA As Integer = 32
    Friend Const SAJ_MASC_TENSIO As Integer = 64
    Friend Const SAJ_MASC_INTENSITAT As Integer = 128
    Friend Const SAJ_MASC_SGNOFFSET As Integer = 1
    Friend Const SAJ_MASC_FREQUENCIA As Integer = 2
    Friend Const SAJ_MASC_PROPORCIO As Integer = 4


    'constants que ajuden a saber quin requadre es vol activar en funció de la
    'magnitud lligada a la variable que es vol visualitzar
    Friend Const IND_MAG_CAPACITAT As Integer = 0
    Friend Const IND_MAG_VOLUM As Integer = 1
    Friend Const IND_MAG_TEMPERATURA As Integer = 2
    Friend Const IND_MAG_RESISTENCIA As Integer = 3
    Friend Const IND_MAG_TENSIO As Integer = 4
    Friend Const IND_MAG_INTENSITAT As Integer = 5
    Friend Const IND_MAG_FREQUENCIA As Integer = 6
    Friend Const IND_MAG_PROPORCIO As Integer = 7
    Friend Const IND_MAG_PRESSIO As Integer = 8
    Friend Const IND_MAG_VVENT As Integer = 9

    'constants per a declarar les dimensions dels arrays que guarden les dades rebudes
    Friend Const N_MAX_DEVICES As Integer = 31
    Friend Const N_MAX_LECTURES As Integer = 10


    'constant que ajuda a declarar l'array de llindars
    Friend Const N_MAX_MODIF_FW As Integer = 0

    'Constants que s'utilitzen per a cridar a diferents formularis des de l'adaptador
    Friend Const CAMBIO_MFUNC As Integer = 1
    Friend Const CERCA_APARELLS As Integer = 2
    Friend Const TANCA_APPLIC As Integer = 3

    'constants que s'utilitzen per a informar de si cal preguntar sobre guardar tots els fitxers al tancar
    'la configuració d'usuari, per a evitar que es pregunti més d'una vegada
    Friend Const NO_SAVEALLFILES_CONTROL As Integer = 0
    ''' <summary>
    ''' NO_SAVEALLFILES_CONTROL is 0, the default of the Byte saveAllFiles, so before any choice the
    ''' variable already holds that state.
    ''' </summary>
    Friend Const SAVE_ALL_FILES As Integer = 1
    Friend Const SAVE_NO_FILES As Integer = 2

    'en primer lloc declararé 4 modes:
    'nou ( comença un device de nou )
    '0000->nou device
    '0001  SAC, inicialment amb sensor PT100
    '0010  SAC, inicialment amb dos sensors
    Friend fiAplicacio As Boolean = False
    ''' <summary>
    ''' MASK_DEVICEKIND, MASK_PRG and MASK_NEWLOAD split one byte into three fields that do not
    ''' overlap: bits &amp;H80/&amp;H40/&amp;H20, bits &amp;H10/&amp;H8/&amp;H4 and bits
    ''' &amp;H2/&amp;H1. NEW_DEVICE_485 Or NEW_DEVICE_PROG0 Or NEW_DEVICE gives &amp;H92, and And
    ''' with each mask recovers one field.
    ''' </summary>
    Friend Const MASK_DEVICEKIND As Integer = &HE0
    Friend Const NEW_DEVICE_485 As Integer = &H80
    Friend Const NEW_DEVICE_420 As Integer = &H40
    Friend Const NEW_DEVICE_STD As Integer = &H20
    Friend Const MASK_PRG As Integer = &H1C
    ''' <summary>
    ''' The numbering runs against the bit order: PROG0 is the highest bit of MASK_PRG and PROG2 the
    ''' lowest.
    ''' </summary>
    Friend Const NEW_DEVICE_PROG0 As Integer = &H10
    Friend Const NEW_DEVICE_PROG1 As Integer = &H8
    Friend Const NEW_DEVICE_PROG2 As Integer = &H4
    Friend Const MASK_NEWLOAD As Integer = &H3
    Friend Const NEW_DEVICE As Integer = &H2
    Friend Const LOAD_DEVICE As Integer = &H1

    ''' <summary>
    ''' The high nibble carries the menu flag and the low nibble the RS232 flag. OP_NEW_FROM_MENU Or
    ''' OP_RS232 gives &amp;H11, and each mask isolates one of the two.
    ''' </summary>
    Friend Const MASK_OPNEWFROMMENU As Integer = &HF0
    Friend Const OP_NEW_FROM_MENU As Integer = &H10
    Friend Const MASK_OPRS232 As Integer = &HF
    Friend Const OP_RS232 As Integer = 1

    'Aquestes constants serveixen per informar de com s'ha d'obrir un device en funció de si ja està present i de quina manera s'ha de tractar
    Friend Const NOU_OBRIR_NOU As Integer = 0 'no existeix i s'ha d'obrir des de zero
    Friend Const NOU_OBRIR_LOAD As Integer = 1 'existeix un device i es pot llegir la info de pantalla
    Friend Const NOU_OBRIR_INDEFINIT As Integer = 2 'no existeix cap device obert i no es pot llegir la info de pantalla

    'constants per a establir els estats actius que pot prendre un feix.
    Friend Const NO_PRESENT As Integer = 0 'al feix no hi ha cap device connectat
    Friend Const EN_LINEA As Integer = 1 'al feix hi ha un device connectat, no està carregat en memòria
    Friend Const EN_LINEA_FILE_RELOADED As Integer = 2 'el fitxer del feix està carregat i visualitzat per a editar
    Friend Const EN_LINEA_COMM_RELOADED As Integer = 3 'el device del feix està carregat i visualitzat per a editar
    Friend Const FROM_TOOLBAR As Integer = 4 'un nou device obert des de la toolbar encara es troba no connectat i no carregat en memòria
    Friend Const FROM_TOOLBAR_RELOADED As Integer = 5 'el device obert des de la toolbar es troba carregat per a editar
    Friend Const EN_LINEA_UNPLUGGED As Integer = 6 'com 1 però ha estat desconectat sense salvaguardar la informació

    'Constants que indica el significat de la icona per al TreeView
    Friend Const INDEX_IMAGE_FROM_TB As Integer = 0
    Friend Const INDEX_IMAGE_EN_LINEA As Integer = 1
    Friend Const SELECTED_INDEX_IMAGE_FROM_TB As Integer = 2
    Friend Const SELECTED_INDEX_IMAGE_EN_LINEA As Integer = 3

    'Constant que indica el nombre màxim de comunicacions que podran ser seleccionades a l'inicialització
    Friend Const N_MAX_COMMS As Integer = 60

    ''' <summary>
    ''' One entry per device index, 0 to 31. A new array starts every entry at perDecidir, the
    ''' enum's 0 value.
    ''' </summary>
    Friend ctrlParitat(N_MAX_DEVICES) As typeCtrlParitat

    ''' <summary>
    ''' Byte-based with implicit values 0, 1 and 2. perDecidir has to stay first so that a zeroed
    ''' entry still means undecided.
    ''' </summary>
    Friend Enum typeCtrlParitat As Byte
        perDecidir
        segonsDadaAddr
        fixeOdd
    End Enum

    'constants que donen el codi de retorn al comprovar els valors en mirar els tipus de validació
    Friend Const CTRL_OK As Integer = 0
    ''' <summary>
    ''' CTRL_OK is 0, so any nonzero result names which check differed.
    ''' </summary>
    Friend Const CTRL_DIFERENTM As Integer = 1 'per als modificadors
    Friend Const CTRL_DIFERENTT As Integer = 2 'per als trombes
    Friend Const CTRL_DIFERENTG As Integer = 3 'per als firmwares
    Friend Const CTRL_DIFERENTV As Integer = 4 'per als firmwares de versió
    Friend Const CTRL_DIFERENTNR As Integer = 5 'per als firmwares de versió

    Friend Const INDEX_HORA As Integer = 2

    ''' <summary>
    ''' A count of four link kinds, while the TIPO_ values run 0 to 3. Used as an array upper bound
    ''' below, it gives five slots, and index 4 has no TIPO_ constant.
    ''' </summary>
    Friend Const N_TIPO_DEVICE As Integer = 4 'estandard, rs232, rs485, 4-20
    Friend Const TIPO_STD As Integer = 0
    Friend Const TIPO_RS232 As Integer = 1
    Friend Const TIPO_RS485 As Integer = 2
    Friend Const TIPO_420 As Integer = 3

    'variables per a emmagatemar els llindars de dispositius de maquinària
    Friend vLimitTROM_SNI(N_TIPO_DEVICE, M_NUM_GAMES_SNI, N_MODIF_TROM_SNI) As String
    Friend vLimitFW_SNI(N_TIPO_DEVICE, M_NUM_GAMES_SNI, N_MODIF_FW_SNI) As String
    Friend vLimitTROM_SAA(N_TIPO_DEVICE, M_NUM_GAMES_SAA, N_MODIF_TROM_SAA) As String
    Friend vLimitFW_SAA(N_TIPO_DEVICE, M_NUM_GAMES_SAA, N_MODIF_FW_SAA) As String
    Friend vLimitFW_SAB(N_TIPO_DEVICE, M_NUM_GAMES_SAB, N_MODIF_FW_SAB) As String
    ''' <summary>
    ''' N_MODIF_FW_SAC is -1, which gives the last dimension zero length. This table and the SVC,
    ''' SVI, SHA and SHG tables below hold no elements, so any read or write into them throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend vLimitFW_SAC(N_TIPO_DEVICE, M_NUM_GAMES_SAC, N_MODIF_FW_SAC) As String 'no hi ha cap modificació
    Friend vLimitTROM_SAD(N_TIPO_DEVICE, M_NUM_GAMES_SAD, N_MODIF_TROM_SAD) As String
    Friend vLimitFW_SAD(N_TIPO_DEVICE, M_NUM_GAMES_SAD, N_MODIF_FW_SAD) As String
    Friend vLimitTROM_SAJ(N_TIPO_DEVICE, M_NUM_GAMES_SAJ, N_MODIF_TROM_SAJ) As String
    Friend vLimitFW_SAJ(N_TIPO_DEVICE, M_NUM_GAMES_SAJ, N_MODIF_FW_SAJ) As String

    ''' <summary>
    ''' Unlike its neighbours, this table subtracts 1 from the first two bounds. It therefore has
    ''' exactly 4 × 7 × 1 = 28 slots: TIPO_STD to TIPO_420 by SVA_GAMA24 to SVA_GAMA500, with no
    ''' spare index 4 or 7.
    ''' </summary>
    Friend vLimitFW_SVA(N_TIPO_DEVICE - 1, M_NUM_GAMES_SVA - 1, N_MODIF_FW_SVA) As String
    Friend vLimitFW_SVC(N_TIPO_DEVICE, M_NUM_GAMES_SVC, N_MODIF_FW_SVC) As String 'no hi ha cap modificació
    Friend vLimitFW_SVO(N_TIPO_DEVICE, M_NUM_GAMES_SVO, N_MODIF_FW_SVO) As String
    Friend vLimitFW_SVP(N_TIPO_DEVICE, M_NUM_GAMES_SVP, N_MODIF_FW_SVP) As String
    Friend vLimitFW_SVI(N_TIPO_DEVICE, M_NUM_GAMES_SVI, N_MODIF_FW_SVI) As String 'no hi ha cap modificació
    Friend vLimitFW_SVH(N_TIPO_DEVICE, M_NUM_GAMES_SVH, N_MODIF_FW_SVH) As String 'no hi ha cap modificació
    Friend vLimitFW_SHA(N_TIPO_DEVICE, M_NUM_GAMES_SHA, N_MODIF_FW_SHA) As String 'no hi ha cap modificació
    Friend vLimitFW_SHG(N_TIPO_DEVICE, M_NUM_GAMES_SHG, N_MODIF_FW_SHG) As String 'no hi ha cap modificació

    'adreces de les unitats i dels textos de les magnituds per a cada device
    Friend SAA_AddUnitTmpGC(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTmpGC2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTmpGK(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTmpGK2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTmpGF(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTmpGF2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtTemperatura1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtTemperatura2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitRstOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitRstOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitRstKOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitRstKOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtResistencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtResistencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTenVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTenVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTenmVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitTenmVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtTensio1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtTensio2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntKAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntKAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntmAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitIntmAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtIntensitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtIntensitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitFrqHz(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitFrqHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitFrqKHz(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitFrqKHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtFrequencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtFrequencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapL(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapL2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapDL(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapDL2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapHL(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitCapHL2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtCapacitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtCapacitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitVolM3(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitVolM32(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitVolDM3(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddUnitVolDM32(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtVOLUM1(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte
    Friend SAA_AddTxtVOLUM2(N_TIPO_DEVICE, N_MODIF_TROM_SAA) As Byte

    ''' <summary>
    ''' Same layout with six modifier slots, since N_MODIF_TROM_SAD = 5. SAD also has the extra
    ''' SAD_AddUnitIntensitat table.
    ''' </summary>
    Friend SAD_AddUnitTmpGC(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTmpGC2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTmpGK(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTmpGK2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTmpGF(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTmpGF2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtTemperatura1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtTemperatura2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitRstOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitRstOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitRstKOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitRstKOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtResistencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtResistencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTenVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTenVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTenmVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitTenmVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtTensio1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtTensio2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntensitat(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntKAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntKAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntmAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitIntmAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtIntensitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtIntensitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitFrqHz(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitFrqHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitFrqKHz(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitFrqKHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtFrequencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtFrequencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapL(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapL2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapDL(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapDL2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapHL(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitCapHL2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtCapacitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtCapacitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitVolM3(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitVolM32(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitVolDM3(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddUnitVolDM32(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtVOLUM1(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte
    Friend SAD_AddTxtVOLUM2(N_TIPO_DEVICE, N_MODIF_TROM_SAD) As Byte

    ''' <summary>
    ''' Four modifier slots, since N_MODIF_TROM_SAJ = 3. SAJ adds the proporcio tables at the end.
    ''' </summary>
    Friend SAJ_AddUnitTmpGC(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTmpGC2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTmpGK(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTmpGK2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTmpGF(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTmpGF2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtTemperatura1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtTemperatura2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitRstOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitRstOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitRstKOhm(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitRstKOhm2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtResistencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtResistencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTenVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTenVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTenmVolts(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitTenmVolts2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtTensio1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtTensio2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntensitat(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntKAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntKAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntmAMP1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitIntmAMP2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtIntensitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtIntensitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitFrqHz(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitFrqHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitFrqKHz(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitFrqKHz2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtFrequencia1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtFrequencia2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapL(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapL2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapDL(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapDL2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapHL(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitCapHL2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtCapacitat1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtCapacitat2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitVolM3(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitVolM32(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitVolDM3(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitVolDM32(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtVOLUM1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtVOLUM2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitProp(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddUnitProp2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtProporcio1(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte
    Friend SAJ_AddTxtProporcio2(N_TIPO_DEVICE, N_MODIF_TROM_SAJ) As Byte

    ''' <summary>
    ''' Three modifier slots, since N_MODIF_TROM_SNI = 2. SNI keeps only capacitat and volum
    ''' addresses.
    ''' </summary>
    Friend SNI_AddUnitCapL(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitCapL2(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitCapDL(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitCapDL2(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitCapHL(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitCapHL2(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddTxtCapacitat1(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddTxtCapacitat2(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitVolM3(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitVolM32(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitVolDM3(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddUnitVolDM32(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddTxtVolum1(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte
    Friend SNI_AddTxtVolum2(N_TIPO_DEVICE, N_MODIF_TROM_SNI) As Byte

    'constants de ubicació de dades de la ram per a cada device
    Friend Const LONG_RAM_SNI As Integer = 47 'sniffer analògic
    Friend Const LONG_RAM_SNI_1RELE As Integer = 8
    Friend Const SNI_PLUS_420 As Integer = 4
    ''' <summary>
    ''' Each LONG_RAM_x_420 equals LONG_RAM_x plus x_PLUS_420, here 47 + 4 = 51. The sum is written
    ''' as a literal, so changing either part means changing this value too. The same holds for
    ''' every family below, for example SVP: 123 + 21 = 144.
    ''' </summary>
    Friend Const LONG_RAM_SNI_420 As Integer = 51
    Friend Const LONG_LOG_SNI As Integer = 3
    Friend Const NVAR_UCDISPLAY_SNI As Integer = 1

    Friend Const LONG_RAM_SVA As Integer = 91
    Friend Const LONG_RAM_SVA_1RELE As Integer = 26
    Friend Const SVA_PLUS_420 As Integer = 13
    Friend Const LONG_RAM_SVA_420 As Integer = 104
    Friend Const LONG_LOG_SVA As Integer = 8
    Friend Const NVAR_UCDISPLAY_SVA As Integer = 3

    Friend Const LONG_RAM_SVC As Integer = 61
    Friend Const LONG_RAM_SVC_1RELE As Integer = 18
    Friend Const SVC_PLUS_420 As Integer = 9
    Friend Const LONG_RAM_SVC_420 As Integer = 70
    Friend Const LONG_LOG_SVC As Integer = 6
    Friend Const NVAR_UCDISPLAY_SVC As Integer = 2 'en lloc de medir s'utilitza llindar

    Friend Const LONG_RAM_SVO As Integer = 89
    Friend Const LONG_RAM_SVO_1RELE As Integer = 26
    Friend Const SVO_PLUS_420 As Integer = 13
    Friend Const LONG_RAM_SVO_420 As Integer = 102
    Friend Const LONG_LOG_SVO As Integer = 13
    Friend Const NVAR_UCDISPLAY_SVO As Integer = 6

    Friend Const LONG_RAM_SVP As Integer = 123
    Friend Const LONG_RAM_SVP_1RELE As Integer = 39
    Friend Const SVP_PLUS_420 As Integer = 21
    Friend Const LONG_RAM_SVP_420 As Integer = 144
    Friend Const LONG_LOG_SVP As Integer = 21
    Friend Const NVAR_UCDISPLAY_SVP As Integer = 10

    Friend Const LONG_RAM_SVI As Integer = 61 'sniffer velocitat interruptor
    Friend Const LONG_RAM_SVI_1RELE As Integer = 18
    Friend Const SVI_PLUS_420 As Integer = 9
    Friend Const LONG_RAM_SVI_420 As Integer = 70
    Friend Const LONG_LOG_SVI As Integer = 6
    Friend Const NVAR_UCDISPLAY_SVI As Integer = 2 'en lloc de medir s'utilitza llindar

    Friend Const LONG_RAM_SVH As Integer = 89 'sniffer velocitat oli
    Friend Const LONG_RAM_SVH_1RELE As Integer = 26
    Friend Const SVH_PLUS_420 As Integer = 13
    Friend Const LONG_RAM_SVH_420 As Integer = 102
    Friend Const LONG_LOG_SVH As Integer = 8
    Friend Const NVAR_UCDISPLAY_SVH As Integer = 3

    Friend Const LONG_RAM_SAA As Integer = 88 'termocomptador analògic
    Friend Const LONG_RAM_SAA_1RELE As Integer = 26
    Friend Const SAA_PLUS_420 As Integer = 13
    Friend Const SAA_PLUS_GAMA1 As Integer = 4
    Friend Const SAA_PLUS_GAMA2 As Integer = 2
    Friend Const SAA_PLUS_GAMA3 As Integer = 4
    ''' <summary>
    ''' The sum of the three parts above, 4 + 2 + 4 = 10, written as a literal, so it must be kept
    ''' in step with them by hand.
    ''' </summary>
    Friend Const SAA_PLUS_GAMA As Integer = 10
    Friend Const LONG_RAM_SAA_420 As Integer = 101
    Friend Const LONG_LOG_SAA As Integer = 8
    Friend Const NVAR_UCDISPLAY_SAA As Integer = 3

    Friend Const LONG_RAM_SAB As Integer = 63 'termocomptador
    Friend Const LONG_RAM_SAB_1RELE As Integer = 18
    Friend Const SAB_PLUS_420 As Integer = 9
    Friend Const SAB_PLUS_GAMA1 As Integer = 4
    Friend Const SAB_PLUS_GAMA2 As Integer = 2
    ''' <summary>
    ''' The sum of the two parts above, 4 + 2 = 6, written as a literal.
    ''' </summary>
    Friend Const SAB_PLUS_GAMA As Integer = 6
    Friend Const LONG_RAM_SAB_420 As Integer = 72
    Friend Const LONG_LOG_SAB As Integer = 6
    Friend Const NVAR_UCDISPLAY_SAB As Integer = 2

    Friend Const LONG_RAM_SAC As Integer = 98 'termocamera
    Friend Const LONG_RAM_SAC_1RELE As Integer = 26
    Friend Const SAC_PLUS_420 As Integer = 13
    Friend Const LONG_RAM_SAC_420 As Integer = 111
    Friend Const LONG_LOG_SAC As Integer = 10
    Friend Const NVAR_UCDISPLAY_SAC As Integer = 4

    Friend Const LONG_RAM_SAD As Integer = 70 'termostat
    Friend Const LONG_RAM_SAD_1RELE As Integer = 18
    Friend Const SAD_PLUS_420 As Integer = 9
    Friend Const LONG_RAM_SAD_420 As Integer = 79
    Friend Const LONG_LOG_SAD As Integer = 8
    Friend Const NVAR_UCDISPLAY_SAD As Integer = 3

    Friend Const LONG_RAM_SAJ As Integer = 58 'detector prox-inductiu
    Friend Const LONG_RAM_SAJ_1RELE As Integer = 14
    Friend Const SAJ_PLUS_420 As Integer = 5
    Friend Const LONG_RAM_SAJ_420 As Integer = 63
    Friend Const LONG_LOG_SAJ As Integer = 6
    Friend Const NVAR_UCDISPLAY_SAJ As Integer = 2

    Friend Const LONG_RAM_SHA As Integer = 55 'sonda amb. per a humitat
    Friend Const LONG_RAM_SHA_1RELE As Integer = 16
    Friend Const SHA_PLUS_420 As Integer = 4
    Friend Const LONG_RAM_SHA_420 As Integer = 59
    Friend Const LONG_LOG_SHA As Integer = 4
    Friend Const NVAR_UCDISPLAY_SHA As Integer = 1

    Friend Const LONG_RAM_SHG As Integer = 51 'sonda amb. humitat i temperatura
    Friend Const LONG_RAM_SHG_1RELE As Integer = 14
    Friend Const SHG_PLUS_420 As Integer = 4
    Friend Const LONG_RAM_SHG_420 As Integer = 55
    Friend Const LONG_LOG_SHG As Integer = 4
    Friend Const NVAR_UCDISPLAY_SHG As Integer = 1

    'constants que donen el dimensionament màxim i mínim per als arrays de reals
    Friend Const N_MAX_MODULS As Integer = 80
    Friend Const N_MIN_MODULS As Integer = 1
    Friend Const NMODULS_MANUAL As Integer = 6
    Friend Const NDEC_MODULS As Integer = 0
    Friend Const PROP_MAX As Integer = 1000
    Friend Const PROP_MIN As Integer = 0
    Friend Const NDEC_PROP As Integer = 1
    Friend Const N_MAX_RPM As Integer = 9999
    Friend Const N_MIN_RPM As Integer = 0
    Friend Const NDEC_RPM As Integer = 0

    'aquestes constants són, valor màxim de velocitat repartides per variables
    '(valors aprox.)
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_100HZ_MPS As Integer = 2
    ''' <summary>
    ''' With NDEC_100HZ_MPS = 2, 4000 reads as 40.00. The three 100 Hz maxima describe the same
    ''' speed: 40.00 m/s × 3.6 = 144.0 km/h (1440 with one decimal), about 89.4 mph (894).
    ''' </summary>
    Friend Const MAX_100HZ_MPS As Integer = 4000
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_210HZ_MPS As Integer = 2
    ''' <summary>
    ''' In the same way, 55.56 m/s × 3.6 = 200.0 km/h and about 124.3 mph, matching 2000 and 1243
    ''' below.
    ''' </summary>
    Friend Const MAX_210HZ_MPS As Integer = 5556
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_100HZ_KMPH As Integer = 1
    Friend Const MAX_100HZ_KMPH As Integer = 1440
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_210HZ_KMPH As Integer = 1
    Friend Const MAX_210HZ_KMPH As Integer = 2000
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_100HZ_MPH As Integer = 1
    Friend Const MAX_100HZ_MPH As Integer = 894
    '--------------------------------------------------------------------------------------------------
    Friend Const NDEC_210HZ_MPH As Integer = 1
    Friend Const MAX_210HZ_MPH As Integer = 1243
    '--------------------------------------------------------------------------------------------------

    Friend Const FREQ_MAX As String = "700"
    ''' <summary>
    ''' Held as String, unlike the Integer limits around them, so they need converting before a
    ''' numeric comparison. With NDEC_FREQ = 1 they read as 43.0 to 70.0.
    ''' </summary>
    Friend Const FREQ_MIN As String = "430"
    Friend Const NDEC_FREQ As Integer = 1
    ''' <summary>
    ''' Also String; with NDEC_DESEQ = 1 the range reads as 0.0 to 100.0.
    ''' </summary>
    Friend Const DESEQ_MAX As String = "1000"
    Friend Const DESEQ_MIN As String = "0"
    Friend Const NDEC_DESEQ As Integer = 1
    ''' <summary>
    ''' The DC limits are the nominal voltage ±25% in hundredths. 900 to 1500 is 9.00 to 15.00
    ''' around 12, and 24, 48 and 72 follow the same rule (1800–3000, 3600–6000, 5400–9000).
    ''' </summary>
    Friend Const NDEC_VDC_12V As Integer = 2
    Friend Const VDC_12V_MAX As Integer = 1500
    Friend Const VDC_12V_MIN As Integer = 900
    Friend Const NDEC_VDC_24V As Integer = 2
    Friend Const VDC_24V_MAX As Integer = 3000
    Friend Const VDC_24V_MIN As Integer = 1800
    Friend Const NDEC_VDC_48V As Integer = 2
    Friend Const VDC_48V_MAX As Integer = 6000
    Friend Const VDC_48V_MIN As Integer = 3600
    Friend Const NDEC_VDC_72V As Integer = 2
    Friend Const VDC_72V_MAX As Integer = 9000
    Friend Const VDC_72V_MIN As Integer = 5400
    ''' <summary>
    ''' With one decimal, 938 and 1563 read as 93.8 and 156.3, which is 125 ± 25% (93.75 and 156.25)
    ''' rounded.
    ''' </summary>
    Friend Const NDEC_VDC_125V As Integer = 1
    Friend Const VDC_125V_MAX As Integer = 1563
    Friend Const VDC_125V_MIN As Integer = 938
    Friend Const NDEC_VDC_EXT As Integer = 1
    Friend Const VDC_EXT_MAX As Integer = 5000
    Friend Const VDC_EXT_MIN As Integer = 80

    'el SAD de tensió dc no es pot programar, ha de sortir sempre de fàbrica per tant
    'es deixen els valors de màxim i mínim per a qualsevol configuració
    Friend Const NDEC_VDC_SAD As Integer = 1

    ''' <summary>
    ''' Every nominal VR range shares 0 to 300 at two decimals, 0.00 to 3.00.
    ''' </summary>
    Friend Const NDEC_VR_12V As Integer = 2
    Friend Const VR_12V_MAX As Integer = 300
    Friend Const VR_12V_MIN As Integer = 0
    Friend Const NDEC_VR_24V As Integer = 2
    Friend Const VR_24V_MAX As Integer = 300
    Friend Const VR_24V_MIN As Integer = 0
    Friend Const NDEC_VR_48V As Integer = 2
    Friend Const VR_48V_MAX As Integer = 300
    Friend Const VR_48V_MIN As Integer = 0
    Friend Const NDEC_VR_72V As Integer = 2
    Friend Const VR_72V_MAX As Integer = 300
    Friend Const VR_72V_MIN As Integer = 0
    Friend Const NDEC_VR_125V As Integer = 2
    Friend Const VR_125V_MAX As Integer = 300
    Friend Const VR_125V_MIN As Integer = 0
    Friend Const NDEC_VR_EXT As Integer = 2
    Friend Const VR_EXT_MAX As Integer = 300
    Friend Const VR_EXT_MIN As Integer = 0
    Friend Const NDEC_VAC_110 As Integer = 0
    Friend Const VAC_110_MAX As Integer = 147
    Friend Const VAC_110_MIN As Integer = 90
    ''' <summary>
    ''' Each VFN_ limit is the matching VAC_ limit divided by √3 and rounded; for 400, 312 / √3 ≈
    ''' 180 and 490 / √3 ≈ 283. The 110 range alone keeps one decimal, so 520 and 848 read as 52.0
    ''' and 84.8, that is 90 / √3 and 147 / √3.
    ''' </summary>
    Friend Const NDEC_VFN_110 As Integer = 1
    Friend Const VFN_110_MAX As Integer = 848
    Friend Const VFN_110_MIN As Integer = 520
    Friend Const NDEC_VAC_230 As Integer = 0
    Friend Const VAC_230_MAX As Integer = 283
    Friend Const VAC_230_MIN As Integer = 180
    Friend Const NDEC_VFN_230 As Integer = 0
    Friend Const VFN_230_MAX As Integer = 163
    Friend Const VFN_230_MIN As Integer = 104
    Friend Const NDEC_VAC_400 As Integer = 0
    Friend Const VAC_400_MAX As Integer = 490
    Friend Const VAC_400_MIN As Integer = 312
    Friend Const NDEC_VFN_400 As Integer = 0
    Friend Const VFN_400_MAX As Integer = 283
    Friend Const VFN_400_MIN As Integer = 180
    Friend Const NDEC_VAC_440 As Integer = 0
    Friend Const VAC_440_MAX As Integer = 519
    Friend Const VAC_440_MIN As Integer = 361
    Friend Const NDEC_VFN_440 As Integer = 0
    Friend Const VFN_440_MAX As Integer = 300
    Friend Const VFN_440_MIN As Integer = 208
    Friend Const NDEC_VAC_500 As Integer = 0
    Friend Const VAC_500_MAX As Integer = 590
    Friend Const VAC_500_MIN As Integer = 394
    Friend Const NDEC_VFN_500 As Integer = 0
    Friend Const VFN_500_MAX As Integer = 341
    Friend Const VFN_500_MIN As Integer = 227
    Friend Const NDEC_VAC_690 As Integer = 0
    Friend Const VAC_690_MAX As Integer = 814
    Friend Const VAC_690_MIN As Integer = 566
    Friend Const NDEC_VFN_690 As Integer = 0
    Friend Const VFN_690_MAX As Integer = 470
    Friend Const VFN_690_MIN As Integer = 327
    Friend Const NDEC_VAC_EXT As Integer = 1
    Friend Const VAC_EXT_MAX As Integer = 5000
    Friend Const VAC_EXT_MIN As Integer = 80
    Friend Const NDEC_VCC_110 As Integer = 2
    Friend Const VCC_110_MAX As Integer = 300
    Friend Const VCC_110_MIN As Integer = 0
    Friend Const NDEC_VCC_230 As Integer = 2
    Friend Const VCC_230_MAX As Integer = 300
    Friend Const VCC_230_MIN As Integer = 0
    Friend Const NDEC_VCC_400 As Integer = 2
    Friend Const VCC_400_MAX As Integer = 300
    Friend Const VCC_400_MIN As Integer = 0
    Friend Const NDEC_VCC_440 As Integer = 2
    Friend Const VCC_440_MAX As Integer = 300
    Friend Const VCC_440_MIN As Integer = 0
    Friend Const NDEC_VCC_500 As Integer = 2
    Friend Const VCC_500_MAX As Integer = 300
    Friend Const VCC_500_MIN As Integer = 0
    Friend Const NDEC_VCC_690 As Integer = 2
    Friend Const VCC_690_MAX As Integer = 300
    Friend Const VCC_690_MIN As Integer = 0
    Friend Const NDEC_VCC_EXT As Integer = 2
    Friend Const VCC_EXT_MAX As Integer = 200
    Friend Const VCC_EXT_MIN As Integer = 0
    Friend Const NDEC_IDC_A25 As Integer = 1
    ''' <summary>
    ''' With one decimal, 25 to 2500 reads as 2.5 to 250.0.
    ''' </summary>
    Friend Const IDC_A25_MAX As Integer = 2500
    Friend Const IDC_A25_MIN As Integer = 25
    Friend Const NDEC_IDC_1A As Integer = 2
    Friend Const IDC_1A_MAX As Integer = 100
    Friend Const NDEC_IDC_5A As Integer = 2
    Friend Const IDC_5A_MAX As Integer = 500
    Friend Const IDC_5A_MIN As Integer = 5
    Friend Const NDEC_IDC_10A As Integer = 2
    Friend Const IDC_10A_MAX As Integer = 1000
    Friend Const IDC_10A_MIN As Integer = 10
    Friend Const NDEC_IDC_V10 As Integer = 1
    Friend Const IDC_V10_MAX As Integer = 1000
    Friend Const NDEC_IAC_V10 As Integer = 1
    Friend Const NDEC_IR_A25 As Integer = 2
    Friend Const IR_A25_MAX As Integer = 500
    Friend Const IR_A25_MIN As Integer = 0
    Friend Const NDEC_IR_1A As Integer = 2
    Friend Const IR_1A_MAX As Integer = 500
    Friend Const IR_1A_MIN As Integer = 0
    Friend Const NDEC_IR_5A As Integer = 2
    Friend Const IR_5A_MAX As Integer = 500
    Friend Const IR_5A_MIN As Integer = 0
    Friend Const NDEC_IR_10A As Integer = 2
    Friend Const IR_10A_MAX As Integer = 500
    Friend Const IR_10A_MIN As Integer = 0
    Friend Const NDEC_IR_V10 As Integer = 2
    Friend Const IR_V10_MAX As Integer = 200
    Friend Const IR_V10_MIN As Integer = 0
    Friend Const NDEC_IAC_2mA As Integer = 2
    ''' <summary>
    ''' With two decimals, 2 to 200 reads as 0.02 to 2.00.
    ''' </summary>
    Friend Const IAC_2mA_MAX As Integer = 200
    Friend Const IAC_2mA_MIN As Integer = 2
    Friend Const NDEC_IAC_A02 As Integer = 2
    Friend Const IAC_A02_MAX As Integer = 2000
    Friend Const IAC_A02_MIN As Integer = 20
    Friend Const NDEC_IAC_A20 As Integer = 1
    Friend Const IAC_A20_MAX As Integer = 2000
    Friend Const IAC_A20_MIN As Integer = 20
    Friend Const NDEC_IAC_A25 As Integer = 1
    Friend Const IAC_A25_MAX As Integer = 2500
    Friend Const IAC_A25_MIN As Integer = 25
    Friend Const NDEC_IAC_10A As Integer = 2
    Friend Const IAC_10A_MAX As Integer = 1000
    Friend Const NDEC_ICC_2mA As Integer = 1
    ''' <summary>
    ''' Every ICC range shares 0 to 5000 at one decimal, 0.0 to 500.0.
    ''' </summary>
    Friend Const ICC_2mA_MAX As Integer = 5000
    Friend Const ICC_2mA_MIN As Integer = 0
    Friend Const NDEC_ICC_A02 As Integer = 1
    Friend Const ICC_A02_MAX As Integer = 5000
    Friend Const ICC_A02_MIN As Integer = 0
    Friend Const NDEC_ICC_A20 As Integer = 1
    Friend Const ICC_A20_MAX As Integer = 5000
    Friend Const ICC_A20_MIN As Integer = 0
    Friend Const NDEC_ICC_A25 As Integer = 1
    Friend Const ICC_A25_MAX As Integer = 5000
    Friend Const ICC_A25_MIN As Integer = 0
    Friend Const NDEC_ICC_1A As Integer = 1
    Friend Const ICC_1A_MAX As Integer = 5000
    Friend Const ICC_1A_MIN As Integer = 0
    Friend Const NDEC_ICC_10A As Integer = 1
    Friend Const ICC_10A_MAX As Integer = 5000
    Friend Const ICC_10A_MIN As Integer = 0

    'constants que s'utilitzaran per als calculs de conversió de valor a unitats de mesura
    'les constants tindran un significat diferent en funció del nom
    '"CONST_CONV" indica valor de referència per a dividir tot el desdobrament i obtenir la conversió.
    '"CONST_CONV2" indica valor de referència per a multiplicar i obtenir la conversió.

    'Altres constants s'hauran d'especificar per al seu ús en el seu moment.
    Friend Const CONST_CONV_2 As Double = 16384
    Friend Const CONST_CONV_TEMPS1 As Integer = 8192
    Friend Const CONST_CONV_PROP1 As Integer = 512
    Friend Const CONST_CONV_FESCALA1 As Integer = 1
    Friend Const CONST_CONV_FESCALA2 As Integer = 1
    Friend Const CONST_CONV_VAC_110 As Integer = 232
    Friend Const CONST_CONV_VAC_230 As Integer = 456
    Friend Const CONST_CONV_VAC_400 As Integer = 784
    Friend Const CONST_CONV_VAC_440 As Integer = 832
    Friend Const CONST_CONV_VAC_500 As Integer = 952
    Friend Const CONST_CONV_VAC_690 As Integer = 1320
    Friend Const CONST_CONV_VAC_EXT As Integer = 16384
    Friend Const CONST_CONV_VAC_SAC As Integer = 2048
    ''' <summary>
    ''' Ten times CONST_CONV_VAC_110, alongside NDEC_VFN_110 being 1 where every other VFN_ range
    ''' has no decimals. The remaining VFN_ factors equal their VAC_ counterparts.
    ''' </summary>
    Friend Const CONST_CONV_VFN_110 As Integer = 2320
    Friend Const CONST_CONV_VFN_230 As Integer = 456
    Friend Const CONST_CONV_VFN_400 As Integer = 784
    Friend Const CONST_CONV_VFN_440 As Integer = 832
    Friend Const CONST_CONV_VFN_500 As Integer = 952
    Friend Const CONST_CONV_VFN_690 As Integer = 1320
    Friend Const CONST_CONV_VDC_12V As Integer = 800
    Friend Const CONST_CONV_VDC_24V As Integer = 1600
    Friend Const CONST_CONV_VDC_48V As Integer = 9120
    Friend Const CONST_CONV_VDC_72V As Integer = 4800
    Friend Const CONST_CONV_VDC_125V As Integer = 832
    Friend Const CONST_CONV_VDC_EXT As Integer = 8192
    Friend Const CONST_CONV_VDC_SAD As Integer = 1280
    Friend Const CONST_CONV_VCC As Integer = 456
    Friend Const CONST_CONV_VCC_110 As Integer = 456
    Friend Const CONST_CONV_VCC_230 As Integer = 456
    Friend Const CONST_CONV_VCC_400 As Integer = 456
    Friend Const CONST_CONV_VCC_440 As Integer = 456
    Friend Const CONST_CONV_VCC_690 As Integer = 456
    Friend Const CONST_CONV_VCC_EXT As Integer = 2048
    Friend Const CONST_CONV_VR_12V As Integer = 2280
    Friend Const CONST_CONV_VR_24V As Integer = 2280
    Friend Const CONST_CONV_VR_48V As Integer = 2280
    Friend Const CONST_CONV_VR_72V As Integer = 2280
    Friend Const CONST_CONV_VR_125V As Integer = 2280
    Friend Const CONST_CONV_VR_EXT As Integer = 2048
    Friend Const CONST_CONV_FREQ1 As Integer = 3200
    Friend Const CONST_CONV_DESEQ1 As Integer = 1000
    Friend Const CONST_CONV_IAC_2mA As Integer = 2048
    Friend Const CONST_CONV_IAC_A02 As Integer = 2048
    Friend Const CONST_CONV_IAC_A20 As Integer = 2048
    Friend Const CONST_CONV_IAC_A25 As Integer = 3200
    Friend Const CONST_CONV_IAC_5A As Integer = 4096
    Friend Const CONST_CONV_IAC_10A As Integer = 1024
    Friend Const CONST_CONV_IAC_V10 As Integer = 4096
    Friend Const CONST_CONV_ICC_2mA As Integer = 4096
    Friend Const CONST_CONV_ICC_A02 As Integer = 4096
    Friend Const CONST_CONV_ICC_A20 As Integer = 4096
    Friend Const CONST_CONV_ICC_A25 As Integer = 4096
    Friend Const CONST_CONV_ICC_1A As Integer = 4096
    Friend Const CONST_CONV_ICC_5A As Integer = 4096
    Friend Const CONST_CONV_ICC_10A As Integer = 4096
    Friend Const CONST_CONV_ICC_V10 As Integer = 4096
    Friend Const CONST_CONV_IDC_2mA As Integer = 1280
    Friend Const CONST_CONV_IDC_A02 As Integer = 2560
    Friend Const CONST_CONV_IDC_A20 As Integer = 1280
    Friend Const CONST_CONV_IDC_A25 As Integer = 1280
    'cal especificar els valors de la constant endins segons si
    's'utilitza com a multiplicador o divisor. Si es multiplica, caldrà
    'utilitzar la constant doble, si es divideix, no caldrà.
    Friend Const CONST_CONV_IDC_1A As Integer = 64
    ''' <summary>
    ''' The CONV2 values are derived: 64 × 10 = 640 here, 4096 × 10 = 40960 for 5A, and 640 × 16 =
    ''' 10240 for 10A. The 10A pair uses a factor of 16, not 10, and changing a CONST_CONV_IDC_ base
    ''' also changes its CONV2.
    ''' </summary>
    Friend Const CONST_CONV2_IDC_1A As Integer = CONST_CONV_IDC_1A * 10
    Friend Const CONST_CONV_IDC_5A As Integer = 4096
    Friend Const CONST_CONV2_IDC_5A As Integer = CONST_CONV_IDC_5A * 10
    Friend Const CONST_CONV_IDC_10A As Integer = 640
    Friend Const CONST_CONV2_IDC_10A As Integer = CONST_CONV_IDC_10A * 16
    Friend Const CONST_CONV_IDC_V10 As Integer = 4096
    Friend Const CONST_CONV_IR_A02 As Integer = 4096
    Friend Const CONST_CONV_IR_A20 As Integer = 4096
    Friend Const CONST_CONV_IR_A25 As Integer = 4096
    Friend Const CONST_CONV_IR_1A As Integer = 4096
    Friend Const CONST_CONV_IR_5A As Integer = 4096
    Friend Const CONST_CONV_IR_10A As Integer = 4096
    Friend Const CONST_CONV_IR_V10 As Integer = 4096
    Friend Const CONST_CONV_100HZ_4000MPS As Integer = 8532
    Friend Const CONST_CONV_210HZ_5556MPS As Integer = 5643
    Friend Const CONST_CONV_100HZ_1440KMPH As Integer = 3072
    Friend Const CONST_CONV_210HZ_2000KMPH As Integer = 2031
    Friend Const CONST_CONV_100HZ_894MPH As Integer = 1907
    Friend Const CONST_CONV_210HZ_1243MPH As Integer = 1262

    'constants de la nova versió per a definir els colors de pausa de logging
    Friend Const LOG_PAUSE_GRAY As Integer = 1
    Friend Const LOG_PAUSE_RED As Integer = 2
    Friend Const LOG_PAUSE_GREEN As Integer = 7
    Friend Const LOG_PAUSE_BLUE As Integer = 6

    'constants per al logging
    Friend Const LOG_ON As Integer = 0
    ''' <summary>
    ''' LOG_ON is 0, the Integer default, so a logging state that was never assigned reads as on.
    ''' </summary>
    Friend Const LOG_OFF As Integer = 1

    'Constants per als relés:
    Friend Const RELE_R1_NA As Integer = 0
    ''' <summary>
    ''' NA and NC alternate per relay: NA = 2 × (n - 1) and NC = NA + 1. For an index i, i \ 2 + 1
    ''' is the relay number and i Mod 2 = 1 marks NC, so RELE_R3_NC = 5 gives relay 3, NC.
    ''' </summary>
    Friend Const RELE_R1_NC As Integer = 1
    Friend Const RELE_R2_NA As Integer = 2
    Friend Const RELE_R2_NC As Integer = 3
    Friend Const RELE_R3_NA As Integer = 4
    Friend Const RELE_R3_NC As Integer = 5

    'constants per a la creacio dels tab pages en l'instancia de validacio
    Friend frmValidate As Form
    Friend tCValidate As TabControl
    Friend tCPValidate As TabControl.TabPageCollection
    ''' <summary>
    ''' Nothing until a ReDim sizes it.
    ''' </summary>
    Friend tbValidate() As TextBox
    Friend StrDescrErrors As String
    Friend strParcial As String
    Friend idxV As Integer
    Friend idxTabPage As Integer

    'emmagatemar localització de LOG
    Friend ruta As String

    Friend pathConfig As String
    Friend pathLog As String
    ''' <summary>
    ''' Starts True rather than at the Boolean default.
    ''' </summary>
    Friend configFileExists As Boolean = True

    Friend procesInici As Integer
    Friend Const N_PROCESOS_INICI As Integer = 2
    Friend testCommInici As Integer
    Friend idxComm As Integer

    ''' <summary>
    ''' D_ values run 0 to 13, fourteen families matching N_MAX_TIPUS_DISP = 14. They follow the
    ''' same order as the device buttons among the GEN_TOOLBAR_ constants.
    ''' </summary>
    Friend Const D_SNI As Integer = 0
    Friend Const D_SVA As Integer = 1
    Friend Const D_SVH As Integer = 2
    Friend Const D_SVC As Integer = 3
    Friend Const D_SVI As Integer = 4
    Friend Const D_SVO As Integer = 5
    Friend Const D_SVP As Integer = 6
    Friend Const D_SAA As Integer = 7
    Friend Const D_SAB As Integer = 8
    Friend Const D_SAC As Integer = 9
    Friend Const D_SAD As Integer = 10
    Friend Const D_SAJ As Integer = 11
    Friend Const D_SHA As Integer = 12
    Friend Const D_SHG As Integer = 13

    Friend alarmOffline As Boolean
    Friend alarmPort As Boolean

    Friend stopSearching As Boolean
    Friend withinProgressBarProces As Boolean

    Friend AnyCommAvailable As Boolean

    Friend Idioma As String

    Friend NodeActiu As Integer

    Friend treeNodeActiu As TreeNode

    'declaro un parell de variables per a emmagatemar quin ha estat l'últim node que ha estat
    'actiu en la arbre, a fi que sempre s'intenti agafar l'últim clicat per tal
    'de reclicar-lo el més aviat possible

    Friend lastNActTreeView As Integer 'variable que emmagatemarà l'últim valor del node clicat
    Friend firstNInactTreeView As Integer 'variable que emmagatemarà el primer node que ja no es mostra
    Friend indexTreeView As Integer 'variable que emmagatemarà la mida total de manera que firstInactNTreeView<indextreeView
    '
    Friend lastSelectedTreeNode As Integer

    '******************
    '* aquesta variable contindrà la variable de control de si tanco tot o si
    '* vull que em pregunti si vull salvar cada fitxer en osbrir la configuració
    Friend saveAllFiles As Byte

    '* si vNewOpen val 0 vol dir que estoc obrint un nou device, si val 1 que l'obro de load i 2 que pasa de llegir-lo
    Friend vNewOpen As Byte

    'amb aquesta variable saber si estic obrint un device o no
    'amb la gama que he escollit per a fixar valors de tensió,I...
    Friend vNewOpen2 As Byte
    Friend gamaTSeleccio As String

    'fem servir aquesta variable para saber si estem connectats a quin MódeFuncionament
    '* i podrè saber qualia tenia abans de obrir un device nou.
    Friend vMFuncionament As String

    Friend vModeFOnline As String

    '* vNDispositius conté el número de dispositius coneguts per pantalla.
    '* vNDispRS485 contindrà el Número de dispositius de la RS485
    Friend vNDispositius As String
    Friend vNDispRS485 As String

    ''' <summary>
    ''' Declared without bounds, so both stay Nothing until a ReDim, and indexing them first throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Valors() As Integer
    Friend ValorsLog() As Integer

    ''' <summary>
    ''' The single As clause types all eight as Boolean, each False at start.
    ''' </summary>
    Friend bit1, bit2, bit4, bit8, bit16, bit32, bit64, bit128 As Boolean

    Friend NomModelT As String
    Friend NumVersioT As String

    Friend vNode As Byte
    Friend vIdBlPant As Byte
    Friend vAcReLlaç As Byte
    Friend vUnitVar As Byte

    'Variables de Valors Màxims
    Friend vHistMaxCC As String
    Friend vHistMaxCC_1 As Byte
    Friend vHistMaxCC_2 As Byte
    Friend vHistMaxV As String
    Friend vHistMaxV_1 As Byte
    Friend vHistMaxV_2 As Byte
    Friend vHistMaxF As String
    Friend vHistMaxF_1 As Byte
    Friend vHistMaxF_2 As Byte
    Friend vHistMinF As String
    Friend vHistMinF_1 As Byte
    Friend vHistMinF_2 As Byte
    Friend vHistMinV As String
    Friend vHistMinV_1 As Byte
    Friend vHistMinV_2 As Byte
    Friend vHistMaxR As String
    Friend vHistMaxR_1 As Byte
    Friend vHistMaxR_2 As Byte
    Friend vHistMaxVFF As String
    Friend vHistMaxVFF_1 As Byte
    Friend vHistMaxVFF_2 As Byte
    Friend vHistMaxDFF As String
    Friend vHistMaxDFF_1 As Byte
    Friend vHistMaxDFF_2 As Byte
    Friend vHistMaxI As String
    Friend vHistMaxI_1 As Byte
    Friend vHistMaxI_2 As Byte

    'variables especials (3) pels Relés que no farem servir amb aquesta versió de Sniffer Análogic.
    '#### Configuracion de R1, R2, R3 (3 bytes)
    '       Checkbox_R1_NA
    '       Checkbox_R1_NC
    '       Checkbox_R2_NA
    '       Checkbox_R2_NC
    '       Checkbox_R3_NA
    '       Checkbox_R3_NC

    Friend vConfigR1_1 As Byte
    Friend vConfigR1_2 As Byte
    Friend vConfigR1_3 As Byte
    Friend vConfigR2_1 As Byte
    Friend vConfigR2_2 As Byte
    Friend vConfigR2_3 As Byte
    Friend vConfigR3_1 As Byte
    Friend vConfigR3_2 As Byte
    Friend vConfigR3_3 As Byte

    Friend vAddrTxtMag_1 As Byte
    Friend vAddrTxtMag_2 As Byte
    Friend vAddrTxtUnt_1 As Byte
    Friend vAddrtxtUnt_2 As Byte
    '******************
    '* fem servir aquesta variable per detectar si encara estem connectats o s'ha perdut la connexió
    '* i en el cas de sortir, podrè tornar a restablir els dispositius trencant les aplicacions que els
    '* ha utilitzat
    Friend avisPoolingWhileEditing As Boolean

    '* fem servir aquesta variable per informar si estem en mode edició o lectura
    '* d'aquesta forma el treeView s'ha de deshabilitar o habilitar segonte sigui mode edició o mode pooling
    '* per a permetre poder navegar pels menús a la llibertat del TreeView
    '* poder deixar l'usuari navegar pel sistema i anar modificant sense permetre borrar dades inconscientment
    Friend modeEdicio As Boolean

    '* fem servir aquesta variable per poder bloquejar el tancament de l'applicació en aquells moments que detecta
    '* perill d'existir un possible conflicte amb la translació dels datosReveicedBufffers
    Friend modePooling As Boolean

    Friend peticioRepetirTrama As Boolean
    Friend repetirTrama As Boolean

    '* variable per a posar l'estat de logging Amb/Sense
    Friend loggingOn As Boolean

    Friend modelTmp As String
    Friend versioTmp As String
    Friend esDevice420 As Boolean
    Friend esDeviceGama As Byte

    '* variable per a emmagatemar el número de device que cal aplicar els llindars
    '* en l'ordre que s'estan executant amb el inizialitzDevices
    '* cas que tots les connexions es facin alhora o que es vagin fent de forma
    '* sequencial amb algun tipus de descel.leració
    Friend fSeqInd As Integer

    '* variable per a emmagatemmar quin ha estat l'últim treeNode escollit i que d'alguna manera
    '* ha estat deshabilitat pel proces d'inicialització
    Friend fSeqTreeNode(0) As TreeNode

    '* variable sobre la que faig el select del menú que tinc al treeView
    '* per a que no em faci dues vegades el query de gestió
    Friend TreeViewClick As Boolean
    Friend TreeViewSelect As Boolean

    '* variables que utilitzo per als menús, en concret el de comms
    Friend MirallMnuComm As Boolean
    Friend PortCom As String

    '*****************************************************************************************************
    '* variable per a informar que estoc obrint l'adaptador des del Load
    Friend fromLoad As Boolean

    Friend intents As Byte

    ''' <summary>
    ''' N_MAX_DEVICES is an upper bound, so each of these per-device arrays has 32 slots, 0 to 31.
    ''' </summary>
    Friend Model(N_MAX_DEVICES) As String
    Friend Versio(N_MAX_DEVICES) As String
    Friend versioDevice(N_MAX_DEVICES) As String
    Friend tDevice(N_MAX_DEVICES) As Integer
    Friend nModVerTROM(N_MAX_DEVICES) As Integer
    Friend nModVerFW(N_MAX_DEVICES) As Integer
    Friend nNode(N_MAX_DEVICES) As Integer
    Friend es420(N_MAX_DEVICES) As Boolean
    Friend esGama(N_MAX_DEVICES) As Byte 'byte per indicar un dispositiu que pot estar dimensionat en diferents maneres, basicament perquè hi hi han devices amb Gama Baixa, Gama Alta,....
    Friend upgrading(N_MAX_DEVICES) As Boolean
    Friend downgrading(N_MAX_DEVICES) As Boolean
    Friend fActiu(N_MAX_DEVICES) As Boolean
    ''' <summary>
    ''' A Byte array whose default 0 equals NO_PRESENT, so every slot starts empty until it is set
    ''' to one of the states 1 to 6 above.
    ''' </summary>
    Friend fPresent(N_MAX_DEVICES) As Byte
    Friend fSalvat(N_MAX_DEVICES) As Boolean 'booleana per a indicar si el fitxer del device ha estat salvat o no.
    'no miro si el maquinari ha estat salvat o no
    'ja que eso seria perillós, en desconectar el maquinari,
    'es perdria la informació que hi hagués en el mateix,
    'p.e. si el maquinari perd alimentación
    'i el renuevo, desde "File" solo me guarda la informacion
    'que hay en pantalla, no la que ha perdido y no me ha informado.
    Friend TipusDevice(N_MAX_DEVICES) As String
    Friend NumReles(N_MAX_DEVICES) As Integer

    '* la matriu vector GNC em deia si el feix era de Gama Baixa, Mitja o Alta
    '* Ara no l'utilitzo, però en canvi faig servir la matriu vector Gama(
    '* que emmagatemarà el valor en text de la Gama.

    Friend Gama(N_MAX_DEVICES) As String


    'amplio el nombre de Gamas en un array, (nGama) ja que ara en algun tipus de device s'ample la paleta de Feixos.
    Friend nGama(N_MAX_DEVICES) As Integer

    '* declaro una array que indicarà el quart idioma del device
    Friend QuartIdioma(N_MAX_DEVICES) As String

    '* variable per a identificar que tipus de device s'ha obert
    Friend fSeqForms(0) As Integer

    '* Constants per als botons de la ToolBar general
    Friend Const GEN_TOOLBAR_EXIT As Integer = 0
    Friend Const GEN_TOOLBAR_BUSCAR As Integer = 2
    Friend Const GEN_TOOLBAR_SNI As Integer = 5
    Friend Const GEN_TOOLBAR_SVA As Integer = 7
    Friend Const GEN_TOOLBAR_SVH As Integer = 8
    Friend Const GEN_TOOLBAR_SVC As Integer = 9
    Friend Const GEN_TOOLBAR_SVI As Integer = 10
    Friend Const GEN_TOOLBAR_SVO As Integer = 12
    Friend Const GEN_TOOLBAR_SVP As Integer = 13
    Friend Const GEN_TOOLBAR_SAA As Integer = 15
    Friend Const GEN_TOOLBAR_SAB As Integer = 16
    Friend Const GEN_TOOLBAR_SAC As Integer = 17
    Friend Const GEN_TOOLBAR_SAD As Integer = 18
    Friend Const GEN_TOOLBAR_SAJ As Integer = 19
    Friend Const GEN_TOOLBAR_SHA As Integer = 21
    Friend Const GEN_TOOLBAR_SHG As Integer = 22
    Friend Const GEN_TOOLBAR_EINES As Integer = 24
    Friend Const GEN_TOOLBAR_AJUDA As Integer = 25
    ''' <summary>
    ''' Equals GEN_TOOLBAR_AJUDA, the highest index, not a count. Indices 1, 3, 4, 6, 11, 14, 20 and
    ''' 23 have no constant, so 18 named buttons are spread over 26 slots.
    ''' </summary>
    Friend Const N_TOOLBAR_GEN_BUTTONS As Integer = 25

    '* Constants per als botons de la ToolBar de device
    Friend Const DEV_TOOLBAR_LOAD As Integer = 0
    Friend Const DEV_TOOLBAR_SAVE As Integer = 1
    Friend Const DEV_TOOLBAR_SAVEAS As Integer = 2
    Friend Const DEV_TOOLBAR_CLOSE As Integer = 4
    Friend Const DEV_TOOLBAR_REBRE As Integer = 6
    Friend Const DEV_TOOLBAR_ENVIAR As Integer = 7
    Friend Const DEV_TOOLBAR_LOG As Integer = 9
    Friend Const DEV_TOOLBAR_EDIT As Integer = 11
    Friend Const DEV_TOOLBAR_EDIT_OK As Integer = 13
    Friend Const DEV_TOOLBAR_EDIT_CANCEL As Integer = 14
    ''' <summary>
    ''' Equals DEV_TOOLBAR_EDIT_CANCEL, the highest index. Ten named buttons are spread over 15
    ''' slots, with 3, 5, 8, 10 and 12 unnamed.
    ''' </summary>
    Friend Const N_TOOLBAR_DEV_BUTTONS As Integer = 14

    '* declaro una array per a emmagatemar quins botons de la ToolBar estan a ON a Cada Form
    '* nom FormS alhora. Només si hi ha un estat diferent cal
    '* transmetre per actualitzar la ToolBar
    Friend ToolBarGenSt(GEN_TOOLBAR_AJUDA) As Boolean
    ''' <summary>
    ''' ToolBarGenSt and this array are sized by the last button constant. A button added past AJUDA
    ''' or EDIT_CANCEL needs the bound here, and the matching N_TOOLBAR_ value, moved as well.
    ''' </summary>
    Friend ToolBarDevSt(DEV_TOOLBAR_EDIT_CANCEL) As Boolean

    '* Creo un array amb booleans per poder verificar quines comms
    '* estan dissponibles i siguin o no seleccionades
    Friend availableComm(N_MAX_COMMS) As Boolean

    '* Constants per als índexs dels tab pages
    Friend Const IDX_TPGRAL As Integer = 0
    Friend Const IDX_TPMTREBALL As Integer = 1
    Friend Const IDX_TPTIMER As Integer = 2
    Friend Const IDX_LOG As Integer = 3

    ' Constants cambios de GAMAS
    Friend Const SA_gstd As Integer = 1
    Friend Const SA_g100mv As Integer = 5
    Friend Const SA_g2ma As Integer = 1
    Friend Const SA_g20ma As Integer = 1
    Friend Const SA_g200ma As Integer = 1
    Friend Const SA_g250ma As Integer = 2
    Friend Const SA_g1a As Integer = 3
    Friend Const SA_g5a As Integer = 4
    Friend Const SA_g10a As Integer = 1

    '* Constants per al MenuStrip
    Friend Const MENU_FITXER As Integer = 0
    Friend Const MENU_EDICIO As Integer = 1
    Friend Const MENU_COMM As Integer = 2

    '******************************************************************
    'rutes de configuració d'usuari
    '* per a obrir des de la cache de COMM
    Friend userConfigPath(14) As String

    '* per al paths dels Logs oberts
    Friend userLogPath(14) As String

End Module

'Estats d'un feix (fPresent), amb els valors de NO_PRESENT ... EN_LINEA_UNPLUGGED
Public Enum estats
    smOnLine = 1
    smOffLineLoad = 2
    smOffLine = 3
    smDevNotSup = 4
    smTmoutLog = 6
End Enum
