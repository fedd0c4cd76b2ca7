' Holds the calculation, licensing and file-setup routines that the program's forms call, all
' working directly on the forms' controls and a few module fields. For a calculation, RunCalc
' loads Fene.txt and Orient.txt into lists. ChangeRunCalc then turns them into Form2 grid rows and
' totals, Orientation picks limits from Form4's band table, and ChangeColor formats the rows and
' marks those over a limit. Form4's table must first be filled by CreateOrientation and then
' AddOrientation. Licensing runs Checklicense, then ExecuteLicenseCheck, then CheckPCID, and posts
' to a server path chosen from the executable name, reading only the first <a>…</a> element of
' each reply. The settings p, l and s keep the entered values and the active flag between
' sessions, and Invalidpalette removes installed palette and data files when a licence ends.
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Module Module1
    ''' <summary>
    ''' This is read once, when the module is first used. ChangeColor uses this copy, while
    ''' ChangeRunCalc reads the culture again into a local variable of the same name.
    ''' </summary>
    Private decimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    ''' <summary>
    ''' Filled only by CheckPCID with the dash-grouped hex volume serial, and read by every POST
    ''' body and by the request link in Message02, so callers run CheckPCID first. If CheckPCID
    ''' fails it keeps its previous value, which is Nothing before the first success.
    ''' </summary>
    Private PCID As String
    ''' <summary>
    ''' Set by GetLicenseInPost, RequestLicense and DeleteEntry just before their request. When the
    ''' executable name matches none of the name rules, the value from the previous call stays in
    ''' use.
    ''' </summary>
    Private POSTpath As String
    ''' <summary>
    ''' Scratch slots for the registry walk. InstallPalettes and Invalidpalette both overwrite every
    ''' slot they read, so nothing here carries meaning from one call to the next.
    ''' </summary>
    Private readValue1, readValue2, readValue3, readValue4, readValue5, readValue6, readValue7 As String
    ''' <summary>
    ''' Set to 1 in ChangeRunCalc, so that Form2 is resized only on the first run.
    ''' </summary>
    Private FirstRun As Integer = 0
    ''' <summary>
    ''' Raw ';'-separated rows from CreateLatitude, read only by AddLatitude.
    ''' </summary>
    Private ListCreateLatitude As New List(Of String)
    ''' <summary>
    ''' Ten ';'-separated band rows from CreateOrientation. Their order is the row index that
    ''' Orientation, Shading and NoShading read back from Form4's grid.
    ''' </summary>
    Private ListCreateOrientation As New List(Of String)
    ''' <summary>
    ''' Fene.txt lines with single quotes removed. Nothing in this module clears it, so each RunCalc
    ''' appends the file's lines after any loaded earlier, and ChangeRunCalc adds a grid row for
    ''' every entry present.
    ''' </summary>
    Private ListChangeRunCalcFene As New List(Of String)
    ''' <summary>
    ''' Orient.txt lines with quotes removed. ChangeRunCalc applies each line in turn, so the last
    ''' line's values are the ones left in TextBox6 and TextBox3.
    ''' </summary>
    Private ListChangeRunCalcOrient As New List(Of String)

    ''' <summary>
    ''' Each entry has six ';' fields: place, province, two decimal values, a class code and Yes/No.
    ''' The province keeps a trailing space and the class code can carry a letter (e.g. "5H "), so
    ''' every field stays text. The list is cleared first, so repeated calls keep one entry a place.
    ''' </summary>
    Sub CreateLatitude()
        ListCreateLatitude.Clear()
        ' Place names are not unique: Heidelberg and Middelburg each appear twice with different
        ' provinces. A lookup by place name alone can therefore match two rows.
        ListCreateLatitude.Add("Aberdeen;Eastern Cape ;24.062;32.476;1;No")
        ListCreateLatitude.Add("Acornhoek;Mpumalanga ;31.005;24.597;5;No")
        ListCreateLatitude.Add("Addo;Eastern Cape ;25.69;33.541;5;Yes")
        ListCreateLatitude.Add("Adelaide;Eastern Cape ;26.293;32.706;2;No")
        ListCreateLatitude.Add("Adendorp;Eastern Cape ;25.551;32.301;1;No")
        ListCreateLatitude.Add("Albertinia;Western Cape ;21.568;34.197;4;Yes")
        ListCreateLatitude.Add("Alexander Bay;Northern Cape ;16.491;28.609;4;No")
        ListCreateLatitude.Add("Alexandria;Eastern Cape ;26.412;33.654;4;Yes")
        ListCreateLatitude.Add("Algoa Bay;Eastern Cape ;25.795;33.826;5;No")
        ListCreateLatitude.Add("Alice;Eastern Cape ;26.828;32.778;4;No")
        ListCreateLatitude.Add("Alicedale;Eastern Cape ;26.082;33.317;4;Yes")
        ListCreateLatitude.Add("Aliwal North;Eastern Cape ;26.709;30.688;2;No")
        ListCreateLatitude.Add("Allanridge;Free State ;26.644;27.754;1;No")
        ListCreateLatitude.Add("Amatikulu;KwaZulu-Natal ;31.532;29.043;5H ;No")
        ListCreateLatitude.Add("Amersfoort;Mpumalanga ;29.87;27.005;2;No")
        ListCreateLatitude.Add("Arlington;Free State ;27.852;28.029;2;No")
        ListCreateLatitude.Add("Asbesberge;Northern Cape ;23.167;28.812;1;No")
        ListCreateLatitude.Add("Ashton;Western Cape ;20.053;33.835;1;No")
        ListCreateLatitude.Add("Askham;Northern Cape ;20.782;26.983;3;No")
        ListCreateLatitude.Add("Augrabies Falls;Northern Cape ;20.34;28.591;3;No")
        ListCreateLatitude.Add("Barberton;Mpumalanga ;31.055;25.79;5;No")
        ListCreateLatitude.Add("Barkly East;Eastern Cape ;27.594;30.967;6;No")
        ListCreateLatitude.Add("Barkly West;Northern Cape ;24.524;28.537;1;No")
        ListCreateLatitude.Add("Baroe;Eastern Cape ;24.566;33.225;1;No")
        ListCreateLatitude.Add("Bathurst;Eastern Cape ;26.821;33.503;5;Yes")
        ListCreateLatitude.Add("Beaufort West;Western Cape ;22.586;33.341;1;No")
        ListCreateLatitude.Add("Bedford;Eastern Cape ;26.078;32.678;2;No")
        ListCreateLatitude.Add("Beestekraal;Northern Cape ;27.597;25.375;5;No")
        ListCreateLatitude.Add("Belfast;Mpumalanga ;31.569;24.491;5;No")
        ListCreateLatitude.Add("Bergville;KwaZulu-Natal ;29.345;28.731;2;No")
        ListCreateLatitude.Add("Bethal;Mpumalanga ;29.463;26.454;2;No")
        ListCreateLatitude.Add("Bethlehem;Free State ;28.303;28.231;2;No")
        ListCreateLatitude.Add("Bethulie;Free State ;25.976;30.495;1;No")
        ListCreateLatitude.Add("Biesiesfontein;Western Cape ;17.883;31.016;5;No")
        ListCreateLatitude.Add("Bisho;Eastern Cape ;27.441;32.848;4;No")
        ListCreateLatitude.Add("Bitterfontein;Western Cape ;18.265;31.041;5;No")
        ListCreateLatitude.Add("Bizana;Eastern Cape ;29.854;30.858;2;No")
        ListCreateLatitude.Add("Bloemfontein;Free State ;26.218;29.113;1;No")
        ListCreateLatitude.Add("Bloemhof;North West ;25.602;27.652;1;No")
        ListCreateLatitude.Add("Boshof;Free State ;25.24;28.54;1;No")
        ListCreateLatitude.Add("Bothaville;Free State ;26.567;27.394;1;No")
        ListCreateLatitude.Add("Brandfort;Free State ;26.455;28.702;1;No")
        ListCreateLatitude.Add("Brandvlei;Northern Cape ;20.479;30.466;1;No")
        ListCreateLatitude.Add("Bredasdorp;Western Cape ;20.04;34.532;4;Yes")
        ListCreateLatitude.Add("Breyten;Mpumalanga ;29.989;26.302;2;No")
        ListCreateLatitude.Add("Brits;North West ;27.781;25.63;5;No")
        ListCreateLatitude.Add("Britstown;Northern Cape ;23.502;30.59;1;No")
        ListCreateLatitude.Add("Bronkhorstspruit;Gauteng ;28.743;25.809;1;No")
        ListCreateLatitude.Add("Bultfontein;Free State ;26.147;28.287;1;No")
        ListCreateLatitude.Add("Burgersdorp;Eastern Cape ;26.331;30.996;6;No")
        ListCreateLatitude.Add("Butterworth;Eastern Cape ;28.141;32.33;4;No")
        ListCreateLatitude.Add("Caledon;Western Cape ;19.429;34.231;2;Yes")
        ListCreateLatitude.Add("Calitzdorp;Western Cape ;21.688;33.53;2;No")
        ListCreateLatitude.Add("Calvinia;Northern Cape ;19.775;31.473;1;No")
        ListCreateLatitude.Add("Campbell;Northern Cape ;23.723;28.799;1;No")
        ListCreateLatitude.Add("Cape Agulhas;Western Cape ;20.041;34.531;4;Yes")
        ListCreateLatitude.Add("Cape Town;Western Cape ;18.423;33.915;4;Yes")
        ListCreateLatitude.Add("Carletonville;Gauteng ;27.395;26.368;1;No")
        ListCreateLatitude.Add("Carnarvon;Northern Cape ;22.127;30.969;1;No")
        ListCreateLatitude.Add("Cathcart;Eastern Cape ;27.141;32.297;2;No")
        ListCreateLatitude.Add("Cedarville;Eastern Cape ;29.038;30.387;6;No")
        ListCreateLatitude.Add("Ceres;Western Cape ;19.311;33.369;2;Yes")
        ListCreateLatitude.Add("Charlestown;KwaZulu-Natal ;29.877;27.407;2;No")
        ListCreateLatitude.Add("Christiana;North West ;25.167;27.913;1;No")
        ListCreateLatitude.Add("Citrusdal;Western Cape ;19.016;32.594;1;No")
        ListCreateLatitude.Add("Clanwilliam;Western Cape ;18.891;32.175;5;No")
        ListCreateLatitude.Add("Clocolan;Free State ;27.568;28.915;2;No")
        ListCreateLatitude.Add("Colenso;KwaZulu-Natal ;29.823;28.745;5;No")
        ListCreateLatitude.Add("Colesberg;Northern Cape ;25.108;30.707;1;No")
        ListCreateLatitude.Add("Coligny;North West ;26.319;26.311;1;No")
        ListCreateLatitude.Add("Cookhouse;Eastern Cape ;25.803;32.748;2;No")
        ListCreateLatitude.Add("Cradock;Eastern Cape ;25.618;32.17;2;No")
        ListCreateLatitude.Add("Danielskuil;Northern Cape ;23.548;28.186;1;No")
        ListCreateLatitude.Add("Dannhauser;KwaZulu-Natal ;30.06;28.014;1;No")
        ListCreateLatitude.Add("Darlington;Eastern Cape ;25.547;32.463;2;No")
        ListCreateLatitude.Add("Darnall;KwaZulu-Natal ;31.349;29.268;5H ;No")
        ListCreateLatitude.Add("De Aar;Northern Cape ;24.011;30.65;1;No")
        ListCreateLatitude.Add("Dealesville;Free State ;25.767;28.674;1;No")
        ListCreateLatitude.Add("Delareyville;North West ;25.444;26.688;5;No")
        ListCreateLatitude.Add("Delportshoop;Northern Cape ;24.31;28.415;1;No")
        ListCreateLatitude.Add("Derdepoort;North West ;26.387;24.639;5;No")
        ListCreateLatitude.Add("Dewetsdorp;Free State ;26.664;29.582;2;No")
        ListCreateLatitude.Add("Dimabaza;Eastern Cape ;27.223;32.837;4;No")
        ListCreateLatitude.Add("Donnybrook;KwaZulu-Natal ;29.879;29.928;2;No")
        ListCreateLatitude.Add("Dordrecht;Eastern Cape ;27.047;31.377;6;No")
        ListCreateLatitude.Add("Doringbos;Western Cape ;19.22;31.971;5;No")
        ListCreateLatitude.Add("Douglas;Northern Cape ;23.773;29.052;1;No")
        ListCreateLatitude.Add("Duiwelskloof;Limpopo ;30.144;23.695;5;No")
        ListCreateLatitude.Add("Dullstroom;Mpumalanga ;30.102;25.417;2;No")
        ListCreateLatitude.Add("Durban;KwaZulu-Natal ;31.026;29.847;5H ;No")
        ListCreateLatitude.Add("East London;Eastern Cape ;27.903;33.014;5;No")
        ListCreateLatitude.Add("Edenburg;Gauteng ;28.061;26.051;1;No")
        ListCreateLatitude.Add("Edenville;Free State ;27.668;27.555;2;No")
        ListCreateLatitude.Add("Elliot;Eastern Cape ;27.883;31.333;6;No")
        ListCreateLatitude.Add("Elliotdale;Eastern Cape ;28.684;31.966;5;No")
        ListCreateLatitude.Add("Emalahleni;Mpumalanga ;29.211;25.872;2;No")
        ListCreateLatitude.Add("Emmaus;KwaZulu-Natal ;29.401;28.86;2;No")
        ListCreateLatitude.Add("Empangeni;KwaZulu-Natal ;31.889;28.741;5H ;No")
        ListCreateLatitude.Add("Engcobo;Eastern Cape ;28.002;31.673;2;No")
        ListCreateLatitude.Add("Erfenisdam;Free State ;26.782;28.502;1;No")
        ListCreateLatitude.Add("Ermelo;Mpumalanga ;29.987;26.525;2;No")
        ListCreateLatitude.Add("Eshowe;KwaZulu-Natal ;31.475;28.89;5H ;No")
        ListCreateLatitude.Add("Estcourt;KwaZulu-Natal ;29.872;29.006;2;No")
        ListCreateLatitude.Add("False Bay;KwaZulu-Natal ;32.397;27.968;5H ;No")
        ListCreateLatitude.Add("Fauresmith;Free State ;25.315;29.748;1;No")
        ListCreateLatitude.Add("Ficksburg;Free State ;27.88;28.876;2;No")
        ListCreateLatitude.Add("Fort Beaufort;Eastern Cape ;26.627;32.78;4;No")
        ListCreateLatitude.Add("Fouriesburg;Free State ;28.209;28.621;6;No")
        ListCreateLatitude.Add("Frankfort;Free State ;28.493;27.277;2;No")
        ListCreateLatitude.Add("Fraserburg;Northern Cape ;21.513;31.016;7;No")
        ListCreateLatitude.Add("Gamtoos;Eastern Cape ;25.028;33.961;4;Yes")
        ListCreateLatitude.Add("Gariep;Northern Cape ;16.454;28.627;4;No")
        ListCreateLatitude.Add("Garies;Northern Cape ;17.99;30.565;1;No")
        ListCreateLatitude.Add("Gatyana;Eastern Cape ;28.25;32.401;5;No")
        ListCreateLatitude.Add("Gcuwa;Eastern Cape ;28.15;32.331;4;No")
        ListCreateLatitude.Add("George;Western Cape ;22.458;33.951;4;Yes")
        ListCreateLatitude.Add("Germiston;Gauteng ;28.158;26.209;1;No")
        ListCreateLatitude.Add("Gingindlovu;KwaZulu-Natal ;31.586;29.031;5H ;No")
        ListCreateLatitude.Add("Glencoe;KwaZulu-Natal ;30.153;28.179;5;No")
        ListCreateLatitude.Add("Gourits;Western Cape ;21.88;34.337;4;Yes")
        ListCreateLatitude.Add("Graaff-Reinet;Eastern Cape ;24.535;32.251;1;No")
        ListCreateLatitude.Add("Grahamstown;Eastern Cape ;26.525;33.307;4;No")
        ListCreateLatitude.Add("Graskop;Mpumalanga ;30.84;24.934;5;No")
        ListCreateLatitude.Add("Greytown;KwaZulu-Natal ;30.588;29.064;4;No")
        ListCreateLatitude.Add("Griekwastad;Northern Cape ;23.249;28.848;1;No")
        ListCreateLatitude.Add("Groblersdal;Limpopo ;29.396;25.168;5;No")
        ListCreateLatitude.Add("Grootdrink;Northern Cape ;22.279;26.495;5;No")
        ListCreateLatitude.Add("Groot-Kei;Eastern Cape ;28.384;32.68;5;No")
        ListCreateLatitude.Add("Grootvloer;Northern Cape ;20.75;31.146;1;No")
        ListCreateLatitude.Add("Hanover;Northern Cape ;24.444;31.072;1;No")
        ListCreateLatitude.Add("Harding;KwaZulu-Natal ;29.882;30.572;5H ;No")
        ListCreateLatitude.Add("Harrismith;Free State ;29.126;28.271;2;No")
        ListCreateLatitude.Add("Hartbees;Northern Cape ;20.526;28.759;3;No")
        ListCreateLatitude.Add("Hartswater;Northern Cape ;24.81;27.754;1;No")
        ListCreateLatitude.Add("Hebertsdale;Western Cape ;21.763;34.015;4;Yes")
        ListCreateLatitude.Add("Heidelberg;Gauteng ;28.356;26.499;2;No")
        ListCreateLatitude.Add("Heidelberg;Western Cape ;20.956;34.089;4;No")
        ListCreateLatitude.Add("Heilbron;Free State ;27.973;27.294;2;No")
        ListCreateLatitude.Add("Hennenman;Free State ;27.022;27.972;1;No")
        ListCreateLatitude.Add("Hermanus;Western Cape ;19.239;34.42;2;Yes")
        ListCreateLatitude.Add("Hertzogville;Free State ;25.508;28.128;1;No")
        ListCreateLatitude.Add("Hlobane;KwaZulu-Natal ;30.987;27.711;4;No")
        ListCreateLatitude.Add("Hluhluwe;KwaZulu-Natal ;32.271;28.021;5;No")
        ListCreateLatitude.Add("Hondeklipbaai;Northern Cape ;17.277;30.318;4;No")
        ListCreateLatitude.Add("Hoopstad;Free State ;25.91;27.833;1;No")
        ListCreateLatitude.Add("Hopefield;Western Cape ;18.349;33.058;4;No")
        ListCreateLatitude.Add("Hopetown;Northern Cape ;24.087;29.624;1;No")
        ListCreateLatitude.Add("Hotazel;Northern Cape ;22.962;27.203;5;No")
        ListCreateLatitude.Add("Houtkraal;Northern Cape ;24.094;30.393;1;No")
        ListCreateLatitude.Add("Idutywa;Eastern Cape ;28.305;32.099;4;No")
        ListCreateLatitude.Add("Ingwavuma;KwaZulu-Natal ;31.996;27.133;5;No")
        ListCreateLatitude.Add("Ixopo;KwaZulu-Natal ;30.061;30.153;5H ;No")
        ListCreateLatitude.Add("Jagersfontein;Free State ;25.424;29.761;1;No")
        ListCreateLatitude.Add("Jamestown;Eastern Cape ;26.804;31.131;6;No")
        ListCreateLatitude.Add("Jeffrey's Bay;Eastern Cape ;24.910;34.051;4;Yes")
        ListCreateLatitude.Add("Johannesburg;Gauteng ;28.039;26.202;1;No")
        ListCreateLatitude.Add("Kakamas;Northern Cape ;20.616;28.768;3;No")
        ListCreateLatitude.Add("Kamieskroon;Northern Cape ;17.931;30.212;1;No")
        ListCreateLatitude.Add("Kareeberge;Northern Cape ;21.165;30.714;1;No")
        ListCreateLatitude.Add("Keimoes;Northern Cape ;20.98;28.722;5;No")
        ListCreateLatitude.Add("Kendrew;Eastern Cape ;24.486;32.493;5;No")
        ListCreateLatitude.Add("Kenhardt;Northern Cape ;21.152;29.348;5;No")
        ListCreateLatitude.Add("Kestell;Free State ;28.702;28.307;1;No")
        ListCreateLatitude.Add("Kimberley;Northern Cape ;24.761;28.741;1;No")
        ListCreateLatitude.Add("King William's Town;Eastern Cape ;27.375;32.879;4;No")
        ListCreateLatitude.Add("Kirkwood;Eastern Cape ;25.446;33.401;5;No")
        ListCreateLatitude.Add("Klawer;Western Cape ;18.626;31.779;5;No")
        ListCreateLatitude.Add("Klerksdorp;North West ;26.665;26.867;1;No")
        ListCreateLatitude.Add("Klipdale;Western Cape ;19.966;34.306;4;Yes")
        ListCreateLatitude.Add("Klipplaat;Eastern Cape ;24.39;33.016;5;No")
        ListCreateLatitude.Add("Knysna;Western Cape ;23.05;34.035;4;No")
        ListCreateLatitude.Add("Koffiefontein;Free State ;25.003;29.407;1;No")
        ListCreateLatitude.Add("Kokstad;KwaZulu-Natal ;29.418;30.539;2;No")
        ListCreateLatitude.Add("Komatipoort;Mpumalanga ;31.95;25.43;3;No")
        ListCreateLatitude.Add("Kompasberg;Eastern Cape ;24.541;31.765;6;No")
        ListCreateLatitude.Add("Komsberg;Northern Cape ;20.78;32.692;6;No")
        ListCreateLatitude.Add("Koppies;Free State ;27.573;27.242;1;No")
        ListCreateLatitude.Add("Koster;North West ;26.898;25.869;1;No")
        ListCreateLatitude.Add("Kraai;Eastern Cape ;24.013;32.484;1;No")
        ListCreateLatitude.Add("Kranskop;KwaZulu-Natal ;30.862;28.967;5H ;No")
        ListCreateLatitude.Add("Krugersdorp;Gauteng ;27.771;26.103;1;No")
        ListCreateLatitude.Add("Kruisfontein;Eastern Cape ;24.739;34.007;4;No")
        ListCreateLatitude.Add("Kuruman;Northern Cape ;23.357;27.433;1;No")
        ListCreateLatitude.Add("Kwabhaca;Eastern Cape ;28.994;30.901;2;No")
        ListCreateLatitude.Add("Kwadukuza;KwaZulu-Natal ;31.289;29.328;5H ;No")
        ListCreateLatitude.Add("KwaMashu;KwaZulu-Natal ;30.962;29.751;5H ;No")
        ListCreateLatitude.Add("Kwa-Nobuhle;Eastern Cape ;25.388;33.818;4;No")
        ListCreateLatitude.Add("Ladismith;Western Cape ;21.268;33.498;2;No")
        ListCreateLatitude.Add("Lady Grey;Eastern Cape ;27.216;30.711;6;No")
        ListCreateLatitude.Add("Ladysmith;KwaZulu-Natal ;29.782;28.559;5;No")
        ListCreateLatitude.Add("Laingsburg;Western Cape ;20.854;33.193;2;No")
        ListCreateLatitude.Add("Lambert's Bay;Western Cape ;18.305;32.095;5;No")
        ListCreateLatitude.Add("Langebaan;Western Cape ;8.037;33.081;4;No")
        ListCreateLatitude.Add("Langeberg;Western Cape ;20.13;33.782;2;No")
        ListCreateLatitude.Add("Langklip;Northern Cape ;20.329;28.213;3;No")
        ListCreateLatitude.Add("Leeu Gamka;Western Cape ;21.977;32.777;1;No")
        ListCreateLatitude.Add("Lepalale;Limpopo ;27.717;23.687;3;No")
        ListCreateLatitude.Add("Letaba;Limpopo ;30.067;23.9;5;No")
        ListCreateLatitude.Add("Letjiesbos;Western Cape ;22.271;32.563;1;No")
        ListCreateLatitude.Add("Libode;Eastern Cape ;22.248;32.553;4;No")
        ListCreateLatitude.Add("Lichtenburg;North West ;26.16;26.151;1;No")
        ListCreateLatitude.Add("Loeriesfontein;Northern Cape ;19.445;30.953;1;No")
        ListCreateLatitude.Add("Loskop Dam;Mpumalanga ;29.329;25.429;5;No")
        ListCreateLatitude.Add("Lothair;Mpumalanga ;30.438;26.391;2;No")
        ListCreateLatitude.Add("Louis Trichardt;Limpopo ;29.904;23.046;5;No")
        ListCreateLatitude.Add("Louwsburg;KwaZulu-Natal ;21.283;27.576;5;No")
        ListCreateLatitude.Add("Loxton;Northern Cape ;19.405;30.941;1;No")
        ListCreateLatitude.Add("Luckhoff;Free State ;24.787;29.748;1;No")
        ListCreateLatitude.Add("Lutzputs;Northern Cape ;20.666;28.387;3;No")
        ListCreateLatitude.Add("Luvuvhu;Limpopo ;31.268;22.402;3;No")
        ListCreateLatitude.Add("Maclear;Eastern Cape ;28.35;31.07;2;No")
        ListCreateLatitude.Add("Madadeni;KwaZulu-Natal ;30.072;27.752;2;No")
        ListCreateLatitude.Add("Mahikeng;North West ;25.632;25.857;5;No")
        ListCreateLatitude.Add("Magaliesburg;Gauteng ;27.542;25.989;1;No")
        ListCreateLatitude.Add("Makwassie;North West ;25.996;27.319;1;No")
        ListCreateLatitude.Add("Malmesbury;Western Cape ;18.724;33.463;1;Yes")
        ListCreateLatitude.Add("Mangaung;Free State ;26.496;29.322;1;No")
        ListCreateLatitude.Add("Maretsane;North West ;25.421;26.142;5;No")
        ListCreateLatitude.Add("Margate;KwaZulu-Natal ;30.376;30.854;5H ;No")
        ListCreateLatitude.Add("Marquard;Free State ;27.428;28.665;2;No")
        ListCreateLatitude.Add("Matatiele;Eastern Cape ;28.815;30.346;6;No")
        ListCreateLatitude.Add("Matjiesfontein;Western Cape ;20.58;33.228;2;No")
        ListCreateLatitude.Add("Matroosberg;Western Cape ;19.655;33.374;6;No")
        ListCreateLatitude.Add("Maxesibenj;Eastern Cape ;28.83;30.855;2;No")
        ListCreateLatitude.Add("Mbashe;Eastern Cape ;28.327;31.728;2;No")
        ListCreateLatitude.Add("Mdantsane;Eastern Cape ;27.709;32.968;5;No")
        ListCreateLatitude.Add("Memel;Free State ;29.568;27.681;2;No")
        ListCreateLatitude.Add("Middelburg;Eastern Cape ;25.006;31.493;2;No")
        ListCreateLatitude.Add("Middelburg;Mpumalanga ;29.456;25.763;2;No")
        ListCreateLatitude.Add("Middelwit;North West ;27.036;24.852;5;No")
        ListCreateLatitude.Add("Mkomazi;KwaZulu-Natal ;29.472;29.633;2;No")
        ListCreateLatitude.Add("Mkuze;KwaZulu-Natal ;32.038;27.617;5;No")
        ListCreateLatitude.Add("Mmabatho;North West ;25.615;25.834;5;No")
        ListCreateLatitude.Add("Modderrivier;Northern Cape ;24.638;29.022;1;No")
        ListCreateLatitude.Add("Modimolle;Limpopo ;28.404;24.701;5;No")
        ListCreateLatitude.Add("Mogalakwena;Limpopo ;29.011;24.193;5;No")
        ListCreateLatitude.Add("Molteno;Eastern Cape ;26.351;31.393;6;No")
        ListCreateLatitude.Add("Mbombela;Mpumalanga ;30.962;25.469;5;No")
        ListCreateLatitude.Add("Mooi River;KwaZulu-Natal ;29.997;29.207;2;No")
        ListCreateLatitude.Add("Moorreesburg;Western Cape ;18.664;33.138;5;Yes")
        ListCreateLatitude.Add("Mopane;Limpopo ;29.852;22.623;3;No")
        ListCreateLatitude.Add("Morgenzon;Mpumalanga ;29.617;26.731;2;No")
        ListCreateLatitude.Add("Mosselbaai;Western Cape ;22.11;34.129;4;Yes")
        ListCreateLatitude.Add("Mount Fletcher;Eastern Cape ;28.504;30.69;6;No")
        ListCreateLatitude.Add("Mqanduli;Eastern Cape ;28.762;31.819;5;No")
        ListCreateLatitude.Add("Mtubatuba;KwaZulu-Natal ;32.185;28.416;5H ;No")
        ListCreateLatitude.Add("Mtwalume;KwaZulu-Natal ;30.63;30.491;5H ;No")
        ListCreateLatitude.Add("Murraysburg;Western Cape ;23.766;31.967;1;No")
        ListCreateLatitude.Add("Musina;Limpopo ;30.037;22.33;3;No")
        ListCreateLatitude.Add("Mzimvubu;KwaZulu-Natal ;29.544;31.615;5H ;No")
        ListCreateLatitude.Add("Nababeep;Northern Cape ;17.784;29.589;1;No")
        ListCreateLatitude.Add("Nelspoort;Western Cape ;23.003;32.116;1;No")
        ListCreateLatitude.Add("New Hanover;KwaZulu-Natal ;30.527;29.354;4;No")
        ListCreateLatitude.Add("Newcastle;KwaZulu-Natal ;29.926;27.755;2;No")
        ListCreateLatitude.Add("Niekerkshoop;Northern Cape ;22.837;29.327;1;No")
        ListCreateLatitude.Add("Nieuwoudtville;Northern Cape ;19.1;31.372;5;No")
        ListCreateLatitude.Add("Nigel;Gauteng ;28.471;26.423;2;No")
        ListCreateLatitude.Add("Nkandla;KwaZulu-Natal ;31.057;28.586;5;No")
        ListCreateLatitude.Add("Nongoma;KwaZulu-Natal ;31.634;27.896;5;No")
        ListCreateLatitude.Add("Northam;Limpopo ;27.263;24.953;5;No")
        ListCreateLatitude.Add("Noupoort;Northern Cape ;24.952;31.178;2;No")
        ListCreateLatitude.Add("Nqutu;KwaZulu-Natal ;30.681;28.206;4;No")
        ListCreateLatitude.Add("Nuwerus;Western Cape ;18.357;31.149;5;No")
        ListCreateLatitude.Add("Odendaalsrus;Free State ;26.701;27.88;1;No")
        ListCreateLatitude.Add("Okiep;Northern Cape ;17.874;29.594;1;No")
        ListCreateLatitude.Add("Olifantshoek;Northern Cape ;22.737;27.941;1;No")
        ListCreateLatitude.Add("Orkney;North West ;26.689;27.008;1;No")
        ListCreateLatitude.Add("Osizweni;KwaZulu-Natal ;30.119;27.786;2;No")
        ListCreateLatitude.Add("Ottosdal;North West ;26.006;26.812;1;No")
        ListCreateLatitude.Add("Paarl;Western Cape ;18.97;33.764;2;Yes")
        ListCreateLatitude.Add("Pakhuis;Western Cape ;18.989;32.139;5;No")
        ListCreateLatitude.Add("Pampoenpoort;Northern Cape ;22.657;31.061;1;No")
        ListCreateLatitude.Add("Park Rynie;KwaZulu-Natal ;30.737;30.317;5H ;No")
        ListCreateLatitude.Add("Parys;Free State ;27.46;26.898;1;No")
        ListCreateLatitude.Add("Patensie;Eastern Cape ;24.813;33.758;4;No")
        ListCreateLatitude.Add("Paulpietersburg;KwaZulu-Natal ;30.819;27.428;4;No")
        ListCreateLatitude.Add("Peddie;Eastern Cape ;27.119;33.198;5;No")
        ListCreateLatitude.Add("Pella;Northern Cape ;19.155;29.034;5;No")
        ListCreateLatitude.Add("Pepani;North West ;23.78;26.251;5;No")
        ListCreateLatitude.Add("Petrus Steyn;Free State ;28.129;27.649;2;No")
        ListCreateLatitude.Add("Petrusburg;Free State ;25.414;29.115;1;No")
        ListCreateLatitude.Add("Philippolis;Free State ;25.274;30.266;1;No")
        ListCreateLatitude.Add("Philipstown;Northern Cape ;24.473;30.437;1;No")
        ListCreateLatitude.Add("Pienaarsrivier;Limpopo ;28.295;25.208;5;No")
        ListCreateLatitude.Add("Piet Retief;Mpumalanga ;30.808;27.005;4;No")
        ListCreateLatitude.Add("Pietermaritzburg;KwaZulu-Natal ;30.377;29.601;4;No")
        ListCreateLatitude.Add("Piketberg;Western Cape ;18.757;32.908;5;No")
        ListCreateLatitude.Add("Pilgrim's Rest;Mpumalanga ;30.756;24.907;1;No")
        ListCreateLatitude.Add("Pinetown;KwaZulu-Natal ;30.861;29.813;5H ;No")
        ' This row's decimals carry four places and its class code is "4 " with a trailing space.
        ' Any code compared as text has to be trimmed before it equals "4".
        ListCreateLatitude.Add("Plettenberg Bay;Western Cape ;23.3714;34.0620;4 ;No")
        ListCreateLatitude.Add("Pofadder;Northern Cape ;19.392;29.125;5;No")
        ListCreateLatitude.Add("Polokwane;Limpopo ;29.453;23.909;5;No")
        ListCreateLatitude.Add("Port Alfred;Eastern Cape ;26.893;33.588;5;Yes")
        ListCreateLatitude.Add("Port Elizabeth;Eastern Cape ;25.622;33.962;4;Yes")
        ListCreateLatitude.Add("Port Nolloth;Northern Cape ;16.882;29.257;4;No")
        ListCreateLatitude.Add("Port Shepstone;KwaZulu-Natal ;30.453;30.739;5H ;No")
        ListCreateLatitude.Add("Port St Johns;Eastern Cape ;29.543;31.621;5H ;No")
        ListCreateLatitude.Add("Porterville;Western Cape ;18.993;33.015;1;Yes")
        ListCreateLatitude.Add("Postmasburg;Northern Cape ;23.063;28.331;1;No")
        ListCreateLatitude.Add("Potchefstroom;North West ;27.096;26.719;1;No")
        ListCreateLatitude.Add("Pretoria;Gauteng ;28.19;25.744;5;No")
        ListCreateLatitude.Add("Prieska;Northern Cape ;22.747;29.666;1;No")
        ListCreateLatitude.Add("Prince Albert;Western Cape ;22.027;33.214;2;No")
        ListCreateLatitude.Add("Punda Maria;Limpopo ;31.016;22.691;3;No")
        ListCreateLatitude.Add("Queenstown;Eastern Cape ;26.868;31.895;2;No")
        ListCreateLatitude.Add("Qumbu;Eastern Cape ;28.869;31.16;2;No")
        ListCreateLatitude.Add("Quoin Point;Western Cape ;19.638;34.781;4;Yes")
        ListCreateLatitude.Add("Randfontein;Gauteng ;27.706;26.173;1;No")
        ListCreateLatitude.Add("Reddersburg;Free State ;26.178;29.651;1;No")
        ListCreateLatitude.Add("Reitz;Free State ;28.428;27.801;2;No")
        ListCreateLatitude.Add("Reivilo;North West ;24.182;27.565;1;No")
        ListCreateLatitude.Add("Richards Bay;KwaZulu-Natal ;32.053;28.75;5H ;No")
        ListCreateLatitude.Add("Riebeek -Oos;Eastern Cape ;26.149;33.202;5;No")
        ListCreateLatitude.Add("Riversdale;Western Cape ;21.255;34.042;4;Yes")
        ListCreateLatitude.Add("Robertson;Western Cape ;19.888;33.799;2;Yes")
        ListCreateLatitude.Add("Roodepoort;Gauteng ;27.869;26.16;1;No")
        ListCreateLatitude.Add("Rosmead;Eastern Cape ;25.119;31.491;2;No")
        ListCreateLatitude.Add("Rouxville;Free State ;26.835;30.416;2;No")
        ListCreateLatitude.Add("Rustenburg;North West ;27.278;25.635;5;No")
        ListCreateLatitude.Add("Sakrivier;Northern Cape ;20.438;30.882;1;No")
        ListCreateLatitude.Add("Saldanha Bay;Western Cape ;17.943;33.007;4;No")
        ListCreateLatitude.Add("Sannaspos;Free State ;26.548;29.16;1;No")
        ListCreateLatitude.Add("Sannieshof;North West ;25.808;26.531;1;No")
        ListCreateLatitude.Add("Seekoei;Northern Cape ;25.016;30.308;1;No")
        ListCreateLatitude.Add("Senekal;Free State ;27.618;28.321;2;No")
        ListCreateLatitude.Add("Settlers;Limpopo ;28.542;24.957;5;No")
        ListCreateLatitude.Add("Simonstown;Western Cape ;18.435;34.193;4;Yes")
        ListCreateLatitude.Add("Sishen;Northern Cape ;22.983;27.783;5;No")
        ListCreateLatitude.Add("Smithfield;Free State ;26.53;30.212;1;No")
        ListCreateLatitude.Add("Soekmekaar;Limpopo ;29.928;24.493;5;No")
        ListCreateLatitude.Add("Springbok;Northern Cape ;17.886;29.665;1;No")
        ListCreateLatitude.Add("Springs;Gauteng ;28.441;26.256;2;No")
        ListCreateLatitude.Add("Standerton;Mpumalanga ;29.226;26.954;2;No")
        ListCreateLatitude.Add("St Francis;Eastern Cape ;24.824;34.161;4;Yes")
        ListCreateLatitude.Add("Stellenbosch;Western Cape ;18.866;33.931;2;Yes")
        ListCreateLatitude.Add("Tarkastad;Eastern Cape ;26.26;32.006;2;No")
        ListCreateLatitude.Add("Theunissen;Free State ;26.714;28.4;1;No")
        ListCreateLatitude.Add("Thohoyandou;Limpopo ;30.458;22.977;3;No")
        ListCreateLatitude.Add("Tom Burke;Limpopo ;27.988;23.07;3;No")
        ListCreateLatitude.Add("Tongaat;KwaZulu-Natal ;31.141;29.543;5H ;No")
        ListCreateLatitude.Add("Touws;Western Cape ;21.153;33.79;2;Yes")
        ListCreateLatitude.Add("Tsineng;Northern Cape ;23.078;27.088;5;No")
        ListCreateLatitude.Add("Tsolo;Eastern Cape ;28.753;31.309;2;No")
        ListCreateLatitude.Add("Tulbagh;Western Cape ;19.141;33.284;1;Yes")
        ListCreateLatitude.Add("Tzaneen;Limpopo ;30.169;23.821;5;No")
        ListCreateLatitude.Add("Ubombo;KwaZulu-Natal ;32.083;27.563;5;No")
        ListCreateLatitude.Add("Ugie;Eastern Cape ;28.236;31.194;2;No")
        ListCreateLatitude.Add("Uitenhage;Eastern Cape ;25.397;33.757;4;Yes")
        ListCreateLatitude.Add("Ulco;Northern Cape ;24.22;28.335;1;No")
        ListCreateLatitude.Add("Umkomaas;KwaZulu-Natal ;30.796;30.207;5H ;No")
        ListCreateLatitude.Add("Umtata;Eastern Cape ;28.789;31.592;4;No")
        ListCreateLatitude.Add("Umzimvubu;Eastern Cape ;28.993;30.902;2;No")
        ListCreateLatitude.Add("Uniondale;Western Cape ;23.123;33.659;2;No")
        ListCreateLatitude.Add("Upington;Northern Cape ;21.217;28.459;5;No")
        ListCreateLatitude.Add("Utrecht;KwaZulu-Natal ;30.322;27.656;2;No")
        ListCreateLatitude.Add("Vaalwater;Limpopo ;28.111;24.299;5;No")
        ListCreateLatitude.Add("Vanderbijlpark;Gauteng ;27.839;26.697;1;No")
        ListCreateLatitude.Add("Vanrhynsdorp;Western Cape ;18.743;31.609;5;No")
        ListCreateLatitude.Add("Vanwyksvlei;Northern Cape ;21.825;30.366;1;No")
        ListCreateLatitude.Add("Ventersburg;Free State ;27.136;28.086;1;No")
        ListCreateLatitude.Add("Venterstad;Eastern Cape ;25.799;30.778;1;No")
        ListCreateLatitude.Add("Vereeninging;Gauteng ;27.928;26.675;1;No")
        ListCreateLatitude.Add("Verneukpan;Northern Cape ;21.067;30.133;1;No")
        ListCreateLatitude.Add("Victoria West;Northern Cape ;23.121;31.404;1;No")
        ListCreateLatitude.Add("Villiers;Free State ;28.599;27.028;2;No")
        ListCreateLatitude.Add("Virginia;Free State ;26.874;28.098;1;No")
        ListCreateLatitude.Add("Volksrust;Mpumalanga ;29.886;27.367;2;No")
        ListCreateLatitude.Add("Vredefort;Free State ;27.365;27.006;1;No")
        ListCreateLatitude.Add("Vredenburg;Western Cape ;17.987;32.906;4;No")
        ListCreateLatitude.Add("Vrendendal;Western Cape ;18.505;31.664;5;No")
        ListCreateLatitude.Add("Vryburg;North West ;24.731;26.955;1;No")
        ListCreateLatitude.Add("Vryheid;KwaZulu-Natal ;30.795;27.767;4;No")
        ListCreateLatitude.Add("Wakkerstroom;Mpumalanga ;30.149;27.349;2;No")
        ListCreateLatitude.Add("Warden;Free State ;28.965;27.854;2;No")
        ListCreateLatitude.Add("Warrenton;Northern Cape ;24.845;28.109;1;No")
        ListCreateLatitude.Add("Wasbank;KwaZulu-Natal ;30.103;28.314;5;No")
        ListCreateLatitude.Add("Waterberge;Limpopo ;28.311;24.331;5;No")
        ListCreateLatitude.Add("Waterval-Boven;Mpumalanga ;30.328;25.643;2;No")
        ListCreateLatitude.Add("Waterval-Onder;Mpumalanga ;30.383;25.648;2;No")
        ListCreateLatitude.Add("Weenen;KwaZulu-Natal ;30.084;28.851;2;No")
        ListCreateLatitude.Add("Welkom;Free State ;26.732;27.978;1;No")
        ListCreateLatitude.Add("Wepener;Free State ;27.039;29.729;2;No")
        ListCreateLatitude.Add("Wilge;Mpumalanga ;28.987;25.976;2;No")
        ListCreateLatitude.Add("Wiliston;Northern Cape ;20.919;31.34;1;No")
        ListCreateLatitude.Add("Willowmore;Eastern Cape ;23.487;33.295;2;No")
        ListCreateLatitude.Add("Windsorton;Northern Cape ;24.713;28.331;1;No")
        ListCreateLatitude.Add("Wolmaransstad;North West ;25.985;27.2;1;No")
        ListCreateLatitude.Add("Wolseley;Western Cape ;19.198;33.414;2;Yes")
        ListCreateLatitude.Add("Worcester;Western Cape ;19.444;33.646;2;No")
        ListCreateLatitude.Add("Xora;Eastern Cape ;28.656;31.953;5;No")
        ListCreateLatitude.Add("Zebediela;Limpopo ;29.249;24.301;5;No")
        ListCreateLatitude.Add("Zeerust;North West ;26.086;25.544;5;No")
    End Sub

    ''' <summary>
    ''' Fills Form3's grid with one row per entry, split on ';' into six cells. Rows are appended
    ''' without clearing, so Button1_Click clears the grid before calling this again.
    ''' </summary>
    Sub AddLatitude()
        ' White selection colours make a selected cell look the same as an unselected one.
        Form3.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form3.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Dim Items As String
        Dim strArr() As String
        Form3.Text = "Latitude"
        For i As Integer = 0 To ListCreateLatitude.Count - 1
            Items = ListCreateLatitude(i)
            ' Split returns every ';' field, so the six fields of each entry fill the row's cells
            ' from the first column onward.
            strArr = Split(Items, ";")
            Form3.DataGridView1.Rows.Add(strArr)
        Next i

    End Sub

    ''' <summary>
    ''' Builds the ten-band table. Column 0 is the band label; columns 1 to 3 are the values that
    ''' Orientation, Shading and NoShading copy for a glazing percentage in that band. The lowest
    ''' band holds "Any Solution" in all three value columns, which ChangeColor recognises and
    ''' leaves unformatted and uncompared.
    ''' </summary>
    Sub CreateOrientation()
        ListCreateOrientation.Clear()
        ListCreateOrientation.Add("<=20;Any Solution;Any Solution;Any Solution")
        ListCreateOrientation.Add("<=25;5.20;0.66;0.49")
        ListCreateOrientation.Add("<=30;4.40;0.53;0.44")
        ListCreateOrientation.Add("<=35;3.80;0.49;0.40")
        ListCreateOrientation.Add("<=40;3.30;0.44;0.35")
        ListCreateOrientation.Add("<=45;3.00;0.40;0.33")
        ListCreateOrientation.Add("<=50;2.60;0.35;0.30")
        ListCreateOrientation.Add("<=55;2.40;0.33;0.28")
        ListCreateOrientation.Add("<=60;2.20;0.30;0.25")
        ' The lookups test the numeric percentage and use only the row position, so this label
        ' text, with its leading space, is for display.
        ListCreateOrientation.Add(" >60;2.00;0.28;0.22")
    End Sub

    ''' <summary>
    ''' Copies the band table into Form4's grid without clearing it first. Orientation, Shading and
    ''' NoShading index Rows(0) to Rows(9) directly, so this must have run before them. A repeat
    ''' call appends another ten rows after those, and the lookups still read the first ten.
    ''' </summary>
    Sub AddOrientation()
        Form4.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form4.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Dim Items As String
        Dim strArr() As String
        Form4.Text = "Orientation"
        For i As Integer = 0 To ListCreateOrientation.Count - 1
            Items = ListCreateOrientation(i)
            strArr = Split(Items, ";")
            Form4.DataGridView1.Rows.Add(strArr)
        Next i
    End Sub

    ''' <summary>
    ''' Entry point for a calculation: loads both input files into the module lists, then hands over
    ''' to ChangeRunCalc. A missing file is created with a one-line default instead of being read.
    ''' For Fene, ChangeRunCalc then adds its built-in default row. For Orient, it rewrites the
    ''' default file and leaves TextBox6 and TextBox3 as they were.
    ''' </summary>
    Public Sub RunCalc()
        ' Form4 is set here as well because Orientation reads its grid during this run. Selected
        ' cells in both grids show plain white and black.
        Form2.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form2.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Form4.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form4.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Dim lineText As String
        Dim replaceText As String
        ' Paths are built from the executable's folder, so the data files sit next to the program.
        If File.Exists(My.Application.Info.DirectoryPath & "\Fene.txt") = True Then
            ' Encoding.ASCII decodes any byte above 127 as '?', so the file's content is read as
            ' plain ASCII text.
            Dim sr As New StreamReader(My.Application.Info.DirectoryPath & "\Fene.txt", System.Text.Encoding.ASCII)
            Try
                ' Peek returns -1 at end of stream, so the loop reads line by line until the file
                ' is exhausted.
                While sr.Peek <> -1
                    Try
                        lineText = sr.ReadLine()
                        ' Every single quote is stripped, so a quoted field such as 'W1/1' becomes
                        ' W1/1, and a quote inside a value is lost too. Commas stay because
                        ' ChangeRunCalc splits on them.
                        replaceText = lineText.Replace("'", "")
                        ListChangeRunCalcFene.Add(replaceText)
                    Catch ex As Exception
                        sr.Close()
                    End Try
                End While
                sr.Dispose()
                sr.Close()
            Catch ex As Exception
                ' A failure while reading sets ForceClose to "true" and returns before
                ' ChangeRunCalc, so no rows are built in this call.
                My.Settings.ForceClose = "true"
                Exit Sub
            End Try
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Fene.txt")
                ' Writes the same values that ChangeRunCalc uses for its fallback row. The new
                ' file is not read back during this call; the next RunCalc loads it.
                sw.WriteLine("'W1/1','1500.00','900.00','HINGED W/D: 6.38mm Clear  (Single)','715.00','175.00', 180,'5.93','0.57'")
            End Using
        End If

        Dim lineText1 As String
        Dim replaceText1 As String
        If File.Exists(My.Application.Info.DirectoryPath & "\Orient.txt") = True Then
            Dim sr As New StreamReader(My.Application.Info.DirectoryPath & "\Orient.txt", System.Text.Encoding.ASCII)
            Try
                While sr.Peek <> -1
                    Try
                        lineText1 = sr.ReadLine()
                        replaceText1 = lineText1.Replace("'", "")
                        ListChangeRunCalcOrient.Add(replaceText1)
                    Catch ex As Exception
                        sr.Close()
                    End Try
                End While
                sr.Dispose()
                sr.Close()
            Catch ex As Exception
                My.Settings.ForceClose = "true"
                Exit Sub
            End Try
        Else
            ' The message box blocks until it is dismissed. The default line is then written, with
            ' 45 as the field that goes to TextBox6 and 250 as the one that goes to TextBox3. This
            ' call continues with an empty list.
            MsgBox("Orient.txt file required")
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Orient.txt")
                sw.WriteLine("45,'250'")
            End Using
        End If
        ' Runs even when a file was just created, because the fallback handling lives in
        ' ChangeRunCalc.
        ChangeRunCalc()
    End Sub

    ''' <summary>
    ''' Sets each Form2 row's column 10 from band column 1, and column 12 through Shading or
    ''' NoShading. It needs Form4's ten band rows and a numeric TextBox5. ChangeRunCalc calls it
    ''' right after writing TextBox5.
    ''' </summary>
    Sub Orientation()
        ' glazingPercent is the TextBox5 figure that ChangeRunCalc sets to the area percentage. For
        ' example, 27 falls in the <=30 band (row 2), which gives 4.40 from column 1.
        Dim glazingPercent As Decimal = CDec(Form2.TextBox5.Text)
        ' Bands are tested in ascending order, so each ElseIf only sees percentages above the
        ' previous bound. A value of exactly 20 stays in row 0, while 20.01 moves to row 1.
        If (glazingPercent <= 20) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(0).Cells(1).Value
        ElseIf (glazingPercent <= 25) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(1).Cells(1).Value
        ElseIf (glazingPercent <= 30) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(2).Cells(1).Value
        ElseIf (glazingPercent <= 35) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(3).Cells(1).Value
        ElseIf (glazingPercent <= 40) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(4).Cells(1).Value
        ElseIf (glazingPercent <= 45) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(5).Cells(1).Value
        ElseIf (glazingPercent <= 50) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(6).Cells(1).Value
        ElseIf (glazingPercent <= 55) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(7).Cells(1).Value
        ElseIf (glazingPercent <= 60) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(8).Cells(1).Value
        ElseIf (glazingPercent > 60) Then
            Form2.TextBox7.Text = Form4.DataGridView1.Rows(9).Cells(1).Value
        End If

        ' Once one non-south row has a column 5 value below its column 9 value, this flag stays
        ' set. Every later non-south row then goes straight to NoShading without its own
        ' comparison.
        Dim shadingFlag As Boolean = False
        For i As Integer = 0 To Form2.DataGridView1.RowCount - 1
            Dim ord As String = Form2.DataGridView1.Rows(i).Cells(7).Value
            ' Both branches write the same text, so column 10 receives TextBox7 on every row
            ' whatever its compass sector.
            If ord = "S" Or ord = "SE" Or ord = "SW" Then
                If Form2.TextBox7.Text = "Any Solution" Then
                    Form2.DataGridView1.Rows(i).Cells(10).Value = "Any Solution"
                Else
                    Form2.DataGridView1.Rows(i).Cells(10).Value = Form2.TextBox7.Text
                End If
            Else
                If Form2.TextBox7.Text = "Any Solution" Then
                    Form2.DataGridView1.Rows(i).Cells(10).Value = "Any Solution"
                Else
                    Form2.DataGridView1.Rows(i).Cells(10).Value = Form2.TextBox7.Text
                End If
            End If
            ' South-facing sectors (S, SE and SW, as labelled by ChangeRunCalc) get "Any Solution"
            ' in column 12 here, and again inside Shading and NoShading.
            If ord = "S" Or ord = "SE" Or ord = "SW" Then
                Form2.DataGridView1.Rows(i).Cells(12).Value = "Any Solution"
            Else
                ' Val reads the leading number of each text, so "715.00" gives 715 and an empty
                ' cell gives 0.
                Dim Shad_Height As String = Form2.DataGridView1.Rows(i).Cells(5).Value
                Dim max As String = Form2.DataGridView1.Rows(i).Cells(9).Value
                If shadingFlag Then
                    NoShading()
                Else
                    ' Example: 715 against 430 (0.4 × (900 + 175)) calls Shading. Each Shading or
                    ' NoShading call rewrites column 12 of every non-south row, so the last
                    ' non-south row processed decides the value they all end with. If every row is
                    ' south-facing, neither is called and TextBox8 keeps its previous text.
                    If Val(Shad_Height) >= Val(max) Then
                        Shading()
                    Else
                        shadingFlag = True
                        NoShading()
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the same band lookup as Orientation, but reads column 2 of Form4 into TextBox8. It then
    ''' copies that value to column 12 of every non-south row, while south rows keep "Any Solution".
    ''' </summary>
    Sub Shading()
        Dim glazingPercent As Decimal = CDec(Form2.TextBox5.Text)
        If (glazingPercent <= 20) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(0).Cells(2).Value
        ElseIf (glazingPercent <= 25) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(1).Cells(2).Value
        ElseIf (glazingPercent <= 30) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(2).Cells(2).Value
        ElseIf (glazingPercent <= 35) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(3).Cells(2).Value
        ElseIf (glazingPercent <= 40) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(4).Cells(2).Value
        ElseIf (glazingPercent <= 45) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(5).Cells(2).Value
        ElseIf (glazingPercent <= 50) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(6).Cells(2).Value
        ElseIf (glazingPercent <= 55) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(7).Cells(2).Value
        ElseIf (glazingPercent <= 60) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(8).Cells(2).Value
        ElseIf (glazingPercent > 60) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(9).Cells(2).Value
        End If

        For i As Integer = 0 To Form2.DataGridView1.RowCount - 1
            Dim ord As String = Form2.DataGridView1.Rows(i).Cells(7).Value
            If ord = "S" Or ord = "SE" Or ord = "SW" Then
                Form2.DataGridView1.Rows(i).Cells(12).Value = "Any Solution"
            Else
                Form2.DataGridView1.Rows(i).Cells(12).Value = Form2.TextBox8.Text
            End If
        Next
    End Sub

    ''' <summary>
    ''' Identical to Shading except that it reads column 3. For 27 percent that gives 0.44, where
    ''' Shading gives 0.53.
    ''' </summary>
    Sub NoShading()
        Dim glazingPercent As Decimal = CDec(Form2.TextBox5.Text)
        If (glazingPercent <= 20) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(0).Cells(3).Value
        ElseIf (glazingPercent <= 25) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(1).Cells(3).Value
        ElseIf (glazingPercent <= 30) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(2).Cells(3).Value
        ElseIf (glazingPercent <= 35) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(3).Cells(3).Value
        ElseIf (glazingPercent <= 40) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(4).Cells(3).Value
        ElseIf (glazingPercent <= 45) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(5).Cells(3).Value
        ElseIf (glazingPercent <= 50) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(6).Cells(3).Value
        ElseIf (glazingPercent <= 55) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(7).Cells(3).Value
        ElseIf (glazingPercent <= 60) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(8).Cells(3).Value
        ElseIf (glazingPercent > 60) Then
            Form2.TextBox8.Text = Form4.DataGridView1.Rows(9).Cells(3).Value
        End If

        For i As Integer = 0 To Form2.DataGridView1.RowCount - 1
            Dim ord As String = Form2.DataGridView1.Rows(i).Cells(7).Value
            If ord = "S" Or ord = "SE" Or ord = "SW" Then
                Form2.DataGridView1.Rows(i).Cells(12).Value = "Any Solution"
            Else
                Form2.DataGridView1.Rows(i).Cells(12).Value = Form2.TextBox8.Text
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites columns 10 to 13 as two-decimal text, then tints a limit and its current value
    ''' MistyRose when the current value is above the limit. It runs after Orientation has filled
    ''' columns 10 and 12. Cells holding "Any Solution" keep that text and are never compared.
    ''' </summary>
    Sub ChangeColor()
        For i As Integer = 0 To Form2.DataGridView1.RowCount - 1
            Dim uValueLimit As String = Form2.DataGridView1.Rows(i).Cells(10).Value
            If uValueLimit = "Any Solution" Then
            Else
                ' Val only understands '.' as the decimal point and returns a Double. Assigning
                ' that to the String writes it in the current culture, and the Replace calls force
                ' the culture's separator so that CDec can parse it. Example: "4.40" becomes 4.4,
                ' then "4,4" on a comma culture, then "4,40" after N2.
                uValueLimit = Val(Form2.DataGridView1.Rows(i).Cells(10).Value)
                uValueLimit = uValueLimit.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
                Form2.DataGridView1.Rows(i).Cells(10).Value = CDec(uValueLimit).ToString("N2")
            End If


            ' Columns 11 and 13 always get the numeric treatment, so an empty cell ends up as
            ' 0.00.
            Dim currentUValue As String = Val(Form2.DataGridView1.Rows(i).Cells(11).Value)
            currentUValue = currentUValue.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
            Form2.DataGridView1.Rows(i).Cells(11).Value = CDec(currentUValue).ToString("N2")

            Dim shgcLimit As String = Form2.DataGridView1.Rows(i).Cells(12).Value
            If shgcLimit = "Any Solution" Then
            Else
                shgcLimit = Val(Form2.DataGridView1.Rows(i).Cells(12).Value)
                shgcLimit = shgcLimit.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
                Form2.DataGridView1.Rows(i).Cells(12).Value = CDec(shgcLimit).ToString("N2")
            End If

            Dim currentShgc As String = Val(Form2.DataGridView1.Rows(i).Cells(13).Value)
            currentShgc = currentShgc.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
            Form2.DataGridView1.Rows(i).Cells(13).Value = CDec(currentShgc).ToString("N2")

            ' uValueLimit still holds the converted text from above, so CDec compares numbers
            ' rather than the displayed strings. Example: a limit of 4.40 against a current 5.93
            ' tints both cells.
            If uValueLimit <> "Any Solution" AndAlso CDec(uValueLimit) < CDec(currentUValue) Then
                Form2.DataGridView1.Rows(i).Cells(10).Style.BackColor = System.Drawing.Color.MistyRose
                Form2.DataGridView1.Rows(i).Cells(11).Style.BackColor = System.Drawing.Color.MistyRose
            End If

            ' Applies the same test to column 12 against column 13. A limit of 0.53 with a current
            ' 0.57 tints both cells.
            If shgcLimit = "Any Solution" Then
            Else
                If CDec(shgcLimit) < CDec(currentShgc) Then
                    Form2.DataGridView1.Rows(i).Cells(12).Style.BackColor = System.Drawing.Color.MistyRose
                    Form2.DataGridView1.Rows(i).Cells(13).Style.BackColor = System.Drawing.Color.MistyRose
                End If
            End If

        Next
        ' After the per-row pass, any '.' or ',' in the width, height and column 5 texts is
        ' swapped for the separator captured when the module loaded, so those cells display in
        ' that culture's style.
        For Each row As DataGridViewRow In Form2.DataGridView1.Rows
            row.Cells(2).Value = row.Cells(2).Value.ToString.Replace(".", decimalSeparator)
            row.Cells(2).Value = row.Cells(2).Value.ToString.Replace(",", decimalSeparator)
            row.Cells(3).Value = row.Cells(3).Value.ToString.Replace(".", decimalSeparator)
            row.Cells(3).Value = row.Cells(3).Value.ToString.Replace(",", decimalSeparator)
            row.Cells(5).Value = row.Cells(5).Value.ToString.Replace(".", decimalSeparator)
            row.Cells(5).Value = row.Cells(5).Value.ToString.Replace(",", decimalSeparator)
        Next
    End Sub

    ''' <summary>
    ''' Restores the saved p and l values into Form1's text boxes. Only when both are present does
    ''' it go on to verify them online; otherwise Form1 is shown for entry.
    ''' </summary>
    Public Sub Checklicense()
        If My.Settings.p = "" Then
        Else
            Form1.TextBox4.Text = My.Settings.p
        End If

        If My.Settings.l = "" Then
        Else
            Form1.TextBox5.Text = My.Settings.l
        End If

        ' Assigns the two fields again when both are saved, so ExecuteLicenseCheck posts exactly
        ' the saved values.
        If My.Settings.p <> "" And My.Settings.l <> "" Then
            Form1.TextBox4.Text = My.Settings.p
            Form1.TextBox5.Text = My.Settings.l
            ExecuteLicenseCheck()
        Else
            Form1.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds the machine identifier from the C: volume serial number through the
    ''' Scripting.FileSystemObject COM object, using late binding on Object. A drive that is not
    ''' ready yields -1. Any failure is swallowed and leaves PCID and PC_ID unchanged.
    ''' </summary>
    Sub CheckPCID()
        Try
            Dim serialNumber As Integer
            Dim fso As Object
            Dim fsoDrive As Object
            fso = CreateObject("Scripting.FileSystemObject")
            fsoDrive = fso.GetDrive(fso.GetDriveName("C:\"))
            If fsoDrive.IsReady Then
                serialNumber = fsoDrive.SerialNumber
            Else
                serialNumber = -1
            End If
            ' Format "X2" gives upper-case hex with at least two digits. A negative serial is
            ' written as its 32-bit two's-complement pattern, so -1 becomes "FFFFFFFF".
            Dim hexText As String = serialNumber.ToString("X2")
            Dim sb = New System.Text.StringBuilder(hexText)
            Dim i As Integer
            ' Inserts a dash every two characters counting from the right. Working leftward means
            ' each insert leaves the lower positions unshifted. "FFFFFFFF" (length 8) gets dashes
            ' at 6, 4 and 2, giving "FF-FF-FF-FF". An odd length such as 7 leaves three characters
            ' in the first group.
            For i = sb.Length - 2 To 2 Step -2
                sb.Insert(i, "-")
            Next
            Dim conv As String = sb.ToString
            Dim ch As String
            ' Trims trailing dashes one at a time. With the insert positions above, the last
            ' character is always a hex digit, so this loop removes nothing.
            For n As Integer = conv.Length - 1 To 0 Step -1
                ch = conv.Last
                If ch = "-" Then
                    conv = CStr(conv.Trim).Remove(conv.Length - 1)
                End If
            Next
            PCID = conv
            ' Saved to settings so the identifier is kept between sessions.
            My.Settings.PC_ID = PCID
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Button2's caption serves as the activation state. "Activate" sends the licence check, and
    ''' "Deactivate" releases the active licence. CheckPCID runs first so both paths post the
    ''' current identifier.
    ''' </summary>
    Sub ExecuteLicenseCheck()
        CheckPCID()
        If Form1.Button2.Text = "Activate" Then
            Form1.TextBox1.Text = ""
            Form1.TextBox2.Text = ""
            ' Exits only when both fields are empty. With one of them filled, the request still
            ' goes out.
            If Form1.TextBox4.Text = "" And Form1.TextBox5.Text = "" Then
                Exit Sub
            End If
            GetLicenseInPost()
            ' These lines run whatever the reply was, so Form2 is enabled even when
            ' GetLicenseInPost ended on an error path.
            Form1.TopMost = True
            Form2.Enabled = True
        ElseIf Form1.Button2.Text = "Deactivate" Then
            ' Order matters here. DeleteEntry posts the saved fields before they are cleared
            ' below, and Invalidpalette removes the installed palette and data files.
            DeleteEntry()
            Invalidpalette()
            My.Settings.l = ""
            My.Settings.p = ""
        End If
    End Sub

    ''' <summary>
    ''' Posts the entered fields and PCID, reads the first &lt;a&gt;…&lt;/a&gt; element of the
    ''' reply, and acts on it. The reply is either one of three known error texts or a '-'-separated
    ''' record of expiry, listed identifiers and remaining count. The outcome goes into Form1's
    ''' fields, the p, l and s settings, and which of Form1 and Form2 is shown.
    ''' </summary>
    Sub GetLicenseInPost()
        Form1.TextBox1.Text = ""
        Form1.TextBox2.Text = ""
        ' The server path is chosen from the lower-cased executable name. The checks run in
        ' sequence, so a later match replaces an earlier one. For example, a name "my tool" gives
        ' LicenseServer & "my-tool/".
        Dim programName As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath).ToLower()
        If programName.Contains("fenestration") Then
            POSTpath = My.Settings.LicenseServer & "branovia/fenestration/"
        End If
        If programName.Contains("electrical") Then
            POSTpath = My.Settings.LicenseServer & "branovia/electrical/"
        End If
        If programName.Contains(" ") Then
            Dim new_String1 As String = programName.Replace(" ", "-")
            POSTpath = My.Settings.LicenseServer & new_String1 & "/"
        End If
        ' A single form field carries the comma-joined values, and the values are not URL-encoded.
        Dim POSTstring = "SendPCID=" & Form1.TextBox4.Text & "," & PCID & "," & Form1.TextBox5.Text
        Dim request As WebRequest = WebRequest.Create(POSTpath)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        ' ContentLength counts characters. It equals the number of bytes the StreamWriter sends as
        ' UTF-8 only while the body is ASCII.
        request.ContentLength = POSTstring.Length

        ' write POST data
        Try
            Using requestStream = request.GetRequestStream()
                Using writer As New StreamWriter(requestStream)
                    writer.Write(POSTstring)
                    writer.Flush()
                End Using
            End Using

            ' get POST response
            Dim response = request.GetResponse()
            Dim responseString As String
            Using reader As New StreamReader(response.GetResponseStream())
                responseString = reader.ReadToEnd()
            End Using

            ' extract value within <a> tag
            Dim input As String = responseString
            ' The lazy group stops at the first "</a>", and '.' does not cross line breaks, so the
            ' element must sit on one line to match. No match leaves Form1's fields as they were
            ' cleared at the top.
            Dim pattern As String = "<a>(.*?)</a>"
            Dim tagMatch As Match = Regex.Match(input, pattern)
            If tagMatch.Success Then
                ' Extract the string within the <a> tag
                Dim result As String = tagMatch.Groups(1).Value
                ' Output the result
                If (result.Contains("Invalid Order No")) Then
                    My.Settings.s = "0"
                    Form1.TextBox1.Text = ""
                    Form1.TextBox2.Text = ""
                    MsgBox("Invalid Order No!")
                    Form1.Show()
                    Exit Sub
                Else
                    If (result.Contains("Invalid Email address")) Then
                        My.Settings.s = "0"
                        Form1.TextBox1.Text = ""
                        Form1.TextBox2.Text = ""
                        MsgBox("Invalid Email address!")
                        Form1.Show()
                        Exit Sub
                    Else
                        If (result.Contains("Maximum Licenses Reached")) Then
                            My.Settings.s = "0"
                            Form1.TextBox1.Text = "Maximum Licenses Reached"
                            Form1.TextBox2.Text = "N/A"
                            MsgBox("Maximum Licenses Reached!" & vbNewLine & "Please remove one license from you PC.")
                            Form1.Show()
                            Exit Sub
                        Else
                            Dim possibleDate As String
                            ' The record's " - " separators become '@' and double quotes are
                            ' dropped before splitting. Part 0 is the expiry text, part 1 the
                            ' identifier list and part 2 the remaining-licence count. A record
                            ' with fewer than three parts throws, and the Catch below takes over.
                            Dim s As String = result.Replace(" - ", "@").Replace("""", "")
                            Dim myval() As String = s.Split("@")
                            possibleDate = myval(0)
                            Dim Certificate As String = myval(2)
                            Form1.Label5.Text = "Remaining Licenses: " & Certificate

                            Dim test As String = possibleDate
                            ' DateTime.Parse uses the current culture, so the expiry text must be
                            ' in a form that culture accepts. A parse failure also lands in the
                            ' Catch.
                            Dim Y As DateTime = DateTime.Parse(test)
                            ' Formatting now as a short date and parsing it back gives today at
                            ' midnight, so the comparison ignores the time of day.
                            Dim nowText As String = FormatDateTime(Now, DateFormat.ShortDate)
                            Dim Z As DateTime = DateTime.Parse(nowText)
                            If Z <= Y Then
                                Dim ts As TimeSpan = Y.Subtract(CDate(nowText))
                                Dim differenceInDays As Integer = ts.Days
                                ' The count includes today. An expiry 4 days ahead gives ts.Days =
                                ' 4 and shows "5 days left", and an expiry today shows "Last day".
                                ' An expiry 29 or more days ahead shows the date text itself.
                                If (differenceInDays + 1 < 30) Then
                                    If differenceInDays + 1 = 1 Then
                                        Form1.TextBox2.Text = "Last day"
                                    Else
                                        Form1.TextBox2.Text = differenceInDays + 1 & " days left"
                                    End If
                                Else
                                    Form1.TextBox2.Text = possibleDate
                                End If
                                ' On the active path the caption flips, so the next
                                ' ExecuteLicenseCheck releases instead of activating. The entered
                                ' values are saved and locked, s becomes "1" and Form2 opens.
                                Form1.Button2.Text = "Deactivate"
                                My.Settings.p = Form1.TextBox4.Text
                                My.Settings.l = Form1.TextBox5.Text
                                Form1.TextBox4.Enabled = False
                                Form1.TextBox5.Enabled = False
                                My.Settings.s = "1"
                                Form1.Hide()
                                Form2.Show()
                            Else
                                Form1.TextBox1.Text = "License has expired"
                                Form1.TextBox2.Text = "N/A"
                                Form1.Button2.Text = "Activate"
                                My.Settings.s = "0"
                            End If
                            ' VB string literals have no escape sequences, so "\r" and "\n" are
                            ' the two-character texts backslash-r and backslash-n, not line
                            ' breaks. Those literal sequences are what get removed.
                            Dim ipPCID As String = myval(1).Replace("""", "").Replace("\r", "").Replace("\n", "")
                            ' This is a substring test: the PC counts as registered when its PCID
                            ' appears anywhere in the list text. Removing its own PCID, the word
                            ' "PCID", spaces and tabs leaves the other entries for TextBox1.
                            If ipPCID.Contains(PCID) Then
                                Dim PCIDnew As String = ipPCID.Replace(PCID, "").Replace("PCID", "").Replace(" ", "").Replace(vbTab, "")
                                Form1.TextBox1.Text = PCIDnew
                                ' s is "0" here only when the date check above found the licence
                                ' expired. That case releases this PC on the server, removes the
                                ' palettes and data files, and returns to Form1.
                                If My.Settings.s = "0" Then
                                    Form1.TextBox2.Text = Y
                                    Form1.TextBox1.Text = "N/A"
                                    DeleteEntry()
                                    MsgBox("Licenses have expired!" & vbNewLine & "Please renew your licenses.")
                                    Invalidpalette()
                                    My.Settings.s = "0"
                                    Form1.Show()
                                    Form2.Hide()
                                    Exit Sub
                                End If
                            Else
                                ' An unlisted PC ends up here even after the date branch opened
                                ' Form2. s goes back to "0" and Form2 is hidden.
                                Form1.TextBox1.Text = "Invalid License here"
                                Form1.TextBox2.Text = "N/A"
                                My.Settings.s = "0"
                                Form2.Hide()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure above lands here. A successful ping of a public host shows the network
            ' is up, so the failure is reported as an invalid licence. If Ping itself throws, the
            ' user is told a connection is needed. A ping that simply returns False changes
            ' nothing on screen.
            Try
                If My.Computer.Network.Ping("www.google.com") Then
                    Form1.TextBox1.Text = "Invalid License"
                    Form1.TextBox2.Text = "N/A"
                    My.Settings.s = "0"
                    Form1.Show()
                End If
            Catch ex2 As Exception
                MsgBox("You require an internet connection!")
                Form1.TextBox1.Text = ""
                Form1.TextBox2.Text = ""
                My.Settings.s = "0"
                Form1.Show()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Sends Form6's two values, the PCID and, when TextBox2 has text, a date to the fixed
    ''' fenestration path, then handles the reply. A trial reply puts the returned key into TextBox4
    ''' and clicks Button2. Any other reply text is shown as it is.
    ''' </summary>
    Sub RequestLicense()
        Dim datenow As String = FormatDateTime(Now, DateFormat.ShortDate)
        Dim currentDate As Date = DateTime.Parse(datenow)
        Dim expiry As String
        Dim length As Date
        Dim length1 As String = ""
        ' The date sent is yesterday when TextBox2 is "N/A" or contains "day"; otherwise it is
        ' TextBox2 parsed as a date. An empty TextBox2 leaves the date out of the body. Any other
        ' text that is not a date makes Parse throw before anything is sent.
        If Form1.TextBox2.Text = "N/A" Then
            length = currentDate.AddDays(-1)
            length1 = length.ToString
        ElseIf Form1.TextBox2.Text <> Nothing Then
            If Form1.TextBox2.Text.Contains("day") Then
                length = currentDate.AddDays(-1)
                length1 = length.ToString
            Else
                expiry = Form1.TextBox2.Text
                length = DateTime.Parse(expiry)
                length1 = length.ToString
            End If
        End If
        CheckPCID()
        Dim dt As DateTime = DateTime.Now
        Dim dateString As String = dt.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
        POSTpath = My.Settings.LicenseServer & "branovia/fenestration/"
        Dim POSTstring As String
        ' vbNullString compares equal to "" in VB string comparison, so this is true for any
        ' non-empty TextBox2.
        If (Form1.TextBox2.Text <> vbNullString) Then
            POSTstring = "EmailBH=" & Form6.TextBox1.Text & "," & Form6.TextBox2.Text & "," & PCID & "," & length1
        Else
            POSTstring = "EmailBH=" & Form6.TextBox1.Text & "," & Form6.TextBox2.Text & "," & PCID
        End If
        Dim request As WebRequest = WebRequest.Create(POSTpath)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = POSTstring.Length

        ' send request, code the same as above
        Try
            Using requestStream = request.GetRequestStream()
                Using writer As New StreamWriter(requestStream)
                    writer.Write(POSTstring)
                    writer.Flush()
                End Using
            End Using
            ' get POST response
            Dim response = request.GetResponse()
            Dim responseString As String
            Using reader As New StreamReader(response.GetResponseStream())
                responseString = reader.ReadToEnd()
            End Using

            ' extract value within <a> tag
            Dim input As String = responseString
            Dim pattern As String = "<a>(.*?)</a>"
            Dim tagMatch As Match = Regex.Match(input, pattern)
            ' A reply without an <a> element, or any exception, ends the method with no message
            ' and with Form6 still open.
            If tagMatch.Success Then
                ' Extract the string within the <a> tag
                Dim result As String = tagMatch.Groups(1).Value
                ' Output the result
                If (result.Contains("Your 7-day trial has started.")) Then
                    Dim input1 As String = result
                    ' Takes the first yyyy-MM-dd pattern in the reply and rewrites it as
                    ' "yyyy/MM/dd". In a .NET custom format, '/' is replaced by the current
                    ' culture's date separator.
                    Dim datePattern As String = "\d{4}-\d{2}-\d{2}"
                    Dim dateRegex As New Regex(datePattern)
                    Dim dateMatch As Match = dateRegex.Match(input1)
                    Dim sevenDaysLicense As String = ""
                    If dateMatch.Success Then
                        Dim dateValue As String = dateMatch.Value
                        sevenDaysLicense = DateTime.Parse(dateValue).ToString("yyyy/MM/dd")
                    End If
                    ' Everything after the first '#' is taken as the key, kept with a leading '#'
                    ' and without double quotes, so the click that follows finds it in TextBox4.
                    Dim hashIndex As Integer = result.IndexOf("#")
                    If hashIndex <> -1 Then
                        Dim textAfterHash As String = result.Substring(hashIndex + 1)
                        Form1.TextBox4.Text = "#" & textAfterHash.Replace("""", "")
                    End If
                    MsgBox("Your 7-day trial has started. The expiry date is " & sevenDaysLicense)
                    Form6.Close()
                    ' PerformClick raises Button2's Click event as a user click would, after Form6
                    ' has been closed.
                    Form1.Button2.PerformClick()
                Else
                    MsgBox(result)
                    Form6.Close()
                End If
            Else

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Releases this PC's licence on the server using the same path rules and field order as
    ''' GetLicenseInPost, then returns Form1 to the "Activate" state. It uses PCID as last set, so
    ''' callers run CheckPCID before it, as ExecuteLicenseCheck does.
    ''' </summary>
    Sub DeleteEntry()
        Dim programName As String = System.IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath).ToLower()
        If programName.Contains("fenestration") Then
            POSTpath = My.Settings.LicenseServer & "branovia/fenestration/"
        End If
        If programName.Contains("electrical") Then
            POSTpath = My.Settings.LicenseServer & "branovia/electrical/"
        End If
        If programName.Contains(" ") Then
            Dim new_String1 As String = programName.Replace(" ", "-")
            POSTpath = My.Settings.LicenseServer & new_String1 & "/"
        End If
        ' setup POST form fields
        Dim POSTstring = "DeleteEntry=" & Form1.TextBox4.Text & "," & PCID & "," & Form1.TextBox5.Text
        Try
            Dim request As WebRequest = WebRequest.Create(POSTpath)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = POSTstring.Length

            ' send request, code the same as above
            Using requestStream = request.GetRequestStream()
                Using writer As New StreamWriter(requestStream)
                    writer.Write(POSTstring)
                    writer.Flush()
                End Using
            End Using
            ' get POST response
            Dim response = request.GetResponse()
            Dim responseString As String
            Using reader As New StreamReader(response.GetResponseStream())
                responseString = reader.ReadToEnd()
            End Using

            ' extract value within <a> tag
            Dim input As String = responseString
            Dim pattern As String = "<a>(.*?)</a>"
            Dim tagMatch As Match = Regex.Match(input, pattern)
            If tagMatch.Success Then
                ' Extract the string within the <a> tag
                Dim result As String = tagMatch.Groups(1).Value
                ' Output the result
                If (result.Contains("PC license Removed")) Then
                    ' Splitting on '-' makes part 1 the text between the first and second dash.
                    ' For a reply like "PC license Removed - 2", that is " 2" once quotes are
                    ' removed.
                    Dim parts() As String = result.Split("-")
                    Dim no As String = parts(1).Replace("""", "")
                    ' Both branches clear the saved values and hide Form2. With s at "0" the label
                    ' shows zero licences; otherwise it shows the returned count and marks
                    ' TextBox1 "Exported".
                    If My.Settings.s = "0" Then
                        Form1.Label5.Text = "Remaining Licenses: 0"
                        Form1.Button2.Text = "Activate"
                        My.Settings.s = "0"
                        My.Settings.p = ""
                        My.Settings.l = ""
                        Form2.Hide()
                    Else
                        Form1.Label5.Text = "Remaining Licenses: " & no
                        Form1.TextBox1.Text = "Exported"
                        Form1.TextBox2.Text = "N/A"
                        Form1.Button2.Text = "Activate"
                        My.Settings.s = "0"
                        My.Settings.p = ""
                        My.Settings.l = ""
                        Form2.Hide()
                    End If
                Else

                End If
            End If
            ' Runs after any reply that was read, whether or not it matched, so the form returns
            ' to the unlocked "Activate" state once the server has answered.
            Form1.Button2.Text = "Activate"
            Form1.TextBox4.Enabled = True
            Form1.TextBox5.Enabled = True
            My.Settings.s = "0"
            Form2.Hide()
            Form1.Show()
        Catch ex As Exception
            Try
                ' On failure the caption stays "Deactivate", so the next ExecuteLicenseCheck tries
                ' the release again. The connection message appears only when Ping itself throws.
                If My.Computer.Network.Ping("www.google.com") Then
                    My.Settings.s = "0"
                    Form1.Button2.Text = "Deactivate"
                End If
            Catch ex2 As Exception
                MsgBox("You require an internet connection!")
                My.Settings.s = "0"
                Form1.Button2.Text = "Deactivate"
                If Form3.Visible Then
                Else
                    Form1.Show()
                End If
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to request a serial number. Yes brings Form1 forward, copies the entered value
    ''' to the clipboard and opens a prefilled mail-compose link carrying a date stamp and the PCID.
    ''' No only brings Form1 forward.
    ''' </summary>
    Sub Message02()
        Dim question01
        ' DefaultDesktopOnly shows the box on the active desktop, and
        ' MessageBoxDefaultButton.Button2 makes No the default answer.
        question01 = MessageBox.Show("Would you like to request a serial number?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly)
        If question01 = Windows.Forms.DialogResult.Yes Then
            Form1.Show()
            Form1.TopMost = True
            Dim greetings As String = ""
            Dim dt As DateTime = DateTime.Now
            Dim dateString As String = dt.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
            If System.DateTime.Now.Hour < 12 Then
                greetings = "Good morning"
            Else
                greetings = "Good afternoon"
            End If
            ' Clipboard.SetText rejects an empty string, so an empty field clears the clipboard
            ' instead.
            If Form1.TextBox4.Text <> String.Empty Then
                Clipboard.SetText(Form1.TextBox4.Text)
            Else
                Clipboard.Clear()
            End If
            ' CheckPCID runs just before the link is built, so the PCID inside it is current.
            CheckPCID()
            Dim addressLinkTo As String = "https://mail.google.com/mail/u/0/?fs=1&to=licensing@support.example&su=" & dateString & "_License%20Request&body=Hello%20BRANOVIA%20Team%0A%0AMy%20Product%20ID%20is:%20%20" & PCID & "%0A%0AI%20would%20like%20to%20request%20a%20serial%20number%20for%20the%20Fenestration%20Generator.&tf=cm"
            ' Process.Start with a URL hands it to the system's default handler. This relies on
            ' shell execution, which is the default on .NET Framework.
            Process.Start(addressLinkTo)
        ElseIf question01 = Windows.Forms.DialogResult.No Then
            Form1.Show()
            Form1.TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses a request prompt from TextBox2. Text other than "Expired" gets a renewal prompt
    ''' showing that text. Otherwise the text is checked for "day", and the trial prompt is the
    ''' remaining case. Yes disables Form1 and opens Form6; No brings Form1 to the front.
    ''' </summary>
    Sub Message()
        Dim datenow As String = FormatDateTime(Now, DateFormat.ShortDate)
        Dim currentDate As Date = DateTime.Parse(datenow)
        Dim expiry As String
        Dim length As Date
        ' TextBox2 text that is not empty, not "N/A" and does not contain "day" must parse as a
        ' date, or this method throws before any prompt appears.
        If Form1.TextBox2.Text = "N/A" Then
            length = currentDate.AddDays(-1)
        ElseIf Form1.TextBox2.Text <> Nothing Then
            If Form1.TextBox2.Text.Contains("day") Then
                length = currentDate.AddDays(-1)
            Else
                expiry = Form1.TextBox2.Text
                length = DateTime.Parse(expiry)
            End If
        End If
        Dim expiredate As String = Form1.TextBox2.Text
        Dim dt As DateTime = DateTime.Now
        Dim dateString As String = dt.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
        Dim topForm As New Form
        topForm.TopMost = True
        Using topForm
            ' Form2 is disabled before the prompt and is not re-enabled in this method, whatever
            ' the answer.
            Form2.Enabled = False
            If (expiredate <> "Expired") Then
                Dim result As DialogResult = MessageBox.Show("Request new license?" & vbNewLine & "Current License: " & expiredate, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Yes Then
                    Form1.Enabled = False
                    Form6.Show()
                ElseIf result = Windows.Forms.DialogResult.No Then
                    Form1.Show()
                    Form1.TopMost = True
                End If
            Else
                If Form1.TextBox2.Text.IndexOf("day", StringComparison.OrdinalIgnoreCase) > -1 Then
                    Dim result As DialogResult = MessageBox.Show("Request new license?" & vbNewLine & "Current License: " & expiredate, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = Windows.Forms.DialogResult.Yes Then
                        Form1.Enabled = False
                        Form6.Show()
                    ElseIf result = Windows.Forms.DialogResult.No Then
                        Form1.Show()
                        Form1.TopMost = True
                    End If
                Else
                    Dim result As DialogResult = MessageBox.Show("Request 7-day trial?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If result = Windows.Forms.DialogResult.Yes Then
                        Form1.Enabled = False
                        Form6.Show()
                    ElseIf result = Windows.Forms.DialogResult.No Then
                        Form1.Show()
                        Form1.TopMost = True
                    End If
                End If
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Finds the CAD tool-palette folder by walking the current-user registry: product, release,
    ''' sub-release, default profile name, then that profile's ToolPalettePath. Each key name comes
    ''' from the previous value, so one missing value makes the rest Nothing, and then nothing is
    ''' installed.
    ''' </summary>
    Sub InstallPalettes()
        readValue1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\", "CurProd", Nothing)
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1, "CurVer", Nothing)
        readValue3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2, "CurVer", Nothing)
        readValue4 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3, "RoamableRootFolder", Nothing)
        readValue5 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3 & "\Profiles", "", Nothing)
        readValue6 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3 & "\Profiles\" & readValue5 & "\General", "ToolPalettePath", Nothing)
        If readValue6 Is Nothing Then Exit Sub
        Dim toolPalettePath As String = readValue6
        ' A product key name containing "LT", in any case, selects the LT resource and file name.
        ' Any other name gets the full variant.
        If readValue1.IndexOf("LT", StringComparison.OrdinalIgnoreCase) > -1 Then
            ' The file is written only when absent, so an existing palette file is left untouched.
            ' OpenOrCreate then creates it.
            If Not File.Exists(toolPalettePath & "\BRANOVIA - Fenestrations_LT.atc") Then
                Dim Mybyte As Byte()
                Dim Ms As IO.MemoryStream
                Dim Fs As IO.FileStream
                Mybyte = My.Resources.LT
                Ms = New IO.MemoryStream(Mybyte)
                Fs = New IO.FileStream(toolPalettePath & "\BRANOVIA - Fenestrations_LT.atc", IO.FileMode.OpenOrCreate)
                ' MemoryStream.WriteTo copies the whole resource buffer into the file in one call.
                Ms.WriteTo(Fs)
                Fs.Close()
                Ms.Close()
            End If
        Else
            If Not File.Exists(toolPalettePath & "\BRANOVIA - Fenestrations.atc") Then
                Dim Mybyte As Byte()
                Dim Ms As IO.MemoryStream
                Dim Fs As IO.FileStream
                Mybyte = My.Resources.Full
                Ms = New IO.MemoryStream(Mybyte)
                Fs = New IO.FileStream(toolPalettePath & "\BRANOVIA - Fenestrations.atc", IO.FileMode.OpenOrCreate)
                Ms.WriteTo(Fs)
                Fs.Close()
                Ms.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses the install. It repeats the registry walk of InstallPalettes and deletes every file
    ''' in the palette folder whose name contains "Fenestrations", which covers both the LT and full
    ''' variants. It then removes a drawing from a fixed library folder and, when a fixed
    ''' fenestrations folder exists, the application's data files.
    ''' </summary>
    Sub Invalidpalette()
        readValue1 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\", "CurProd", Nothing)
        readValue2 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1, "CurVer", Nothing)
        readValue3 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2, "CurVer", Nothing)
        readValue4 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3, "RoamableRootFolder", Nothing)
        readValue5 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3 & "\Profiles", "", Nothing)
        readValue6 = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Autodesk\" & readValue1 & "\" & readValue2 & "\" & readValue3 & "\Profiles\" & readValue5 & "\General", "ToolPalettePath", Nothing)
        Dim addfolder As String
        ' The registry walk must find ToolPalettePath here, because the value goes straight to
        ' Directory.GetFiles.
        addfolder = readValue6
        Dim matches As New List(Of String)
        ' Matching files are collected first and deleted after the listing. The name test is
        ' case-sensitive.
        For Each fileName In Directory.GetFiles(addfolder)
            If (Path.GetFileName(fileName).Contains("Fenestrations")) Then
                matches.Add(fileName)
            End If
        Next
        For Each mydirs In matches
            System.IO.File.Delete(mydirs)
        Next
        If System.IO.Directory.Exists("C:\SANS-XA\Library") Then
            Try
                If System.IO.File.Exists("C:\SANS-XA\Library\XA - Fenestrations.dwg") Then
                    System.IO.File.Delete("C:\SANS-XA\Library\XA - Fenestrations.dwg")
                End If
            Catch ex As Exception
            End Try
        End If
        ' Each delete has its own Try, so a locked file does not stop the others. The
        ' application-folder files, including the Fene.txt and Orient.txt that RunCalc reads, are
        ' removed only when this fixed folder exists.
        If System.IO.Directory.Exists("C:\SANS-XA\Fenestrations") Then
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\F1.txt") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\F1.txt")
                Catch ex As Exception
                End Try
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\F2.txt") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\F2.txt")
                Catch ex As Exception
                End Try
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Fene.txt") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Fene.txt")
                Catch ex As Exception
                End Try
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Orient.txt") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\Orient.txt")
                Catch ex As Exception
                End Try
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\netDxf.dll") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\netDxf.dll")
                Catch ex As Exception
                End Try
            End If
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\FeneTable.dxf") Then
                Try
                    System.IO.File.Delete(My.Application.Info.DirectoryPath & "\FeneTable.dxf")
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds Form2's grid from the loaded lists and derives values for each row: area in column 4,
    ''' a compass sector in column 7, a factor in column 8 and a product in column 9. It then writes
    ''' the totals and the percentage in TextBox5. It creates F1.txt and F2.txt with fixed content
    ''' when they are missing, then hands over to Orientation and ChangeColor.
    ''' </summary>
    Public Sub ChangeRunCalc()
        Form2.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form2.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Form4.DataGridView1.DefaultCellStyle.SelectionBackColor = Color.White
        Form4.DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Black
        Dim decimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim Items As String = ""
        Dim strArr() As String
        ' sum is a String holding the running area total. CDbl(Nothing) is 0, so the first
        ' addition starts from zero.
        Dim sum As String = Nothing
        If ListChangeRunCalcFene.Count <> 0 Then
            Try
                Try
                    For i As Integer = 0 To ListChangeRunCalcFene.Count - 1
                        ' A line with fewer than nine fields throws inside the inner Try, which
                        ' ends the loop quietly. Rows added before it stay, and the remaining
                        ' lines are skipped. Rows are appended to whatever the grid already holds.
                        Items = ListChangeRunCalcFene(i)
                        strArr = Split(Items, ",")
                        ' File fields map to grid columns out of order: 0→0, 3→1, 1→2, 2→3, 4→5,
                        ' 5→6, 6→7, 7→11 and 8→13. Columns 4, 8, 9, 10 and 12 start empty and are
                        ' filled later. A description containing a comma shifts every later field.
                        Form2.DataGridView1.Rows.Add(strArr(0), strArr(3), strArr(1), strArr(2), "", strArr(4), strArr(5), strArr(6), "", "", "", strArr(7), "", strArr(8))
                    Next i
                Catch ex As Exception

                End Try
            Catch ex As Exception
                My.Settings.ForceClose = "true"
                Exit Sub
            End Try
        Else
            ' This is the fallback when Fene.txt produced no lines: the default line's values, in
            ' the columns a loaded line fills.
            Form2.DataGridView1.Rows.Add("W1/1", "HINGED W/D: 6.38mm Clear  (Single)", "1500.00", "900.00", "", "715.00", "175.00", "180", "", "", "", "5.93", "", "0.57")
        End If

        Dim Items1 As String
        Dim strArr1() As String
        If ListChangeRunCalcOrient.Count <> 0 Then
            Try
                Try
                    For i As Integer = 0 To ListChangeRunCalcOrient.Count - 1
                        Items1 = ListChangeRunCalcOrient(i)
                        strArr1 = Split(Items1, ",")
                        ' Each line overwrites TextBox6 and TextBox3, so when there are several
                        ' lines only the last counts. The default "45,'250'" gives TextBox6 "45"
                        ' and TextBox3 "250.00".
                        Form2.TextBox6.Text = strArr1(0)
                        Dim result1 As String = Val(strArr1(1))
                        result1 = result1.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
                        Form2.TextBox3.Text = CDec(result1).ToString("N2")
                    Next i
                Catch ex As Exception

                End Try
            Catch ex As Exception
                My.Settings.ForceClose = "true"
                Exit Sub
            End Try
        Else
            ' With no Orient data the file is rewritten, but TextBox6 and TextBox3 keep their
            ' previous text. That text must already be numeric for the CDec calls below.
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\Orient.txt")
                sw.WriteLine("45,'250'")
            End Using
        End If
        ' Windows accepts the forward slash as a separator, so this checks the same file that
        ' CreateText writes with a backslash.
        If File.Exists(My.Application.Info.DirectoryPath & "/F1.txt") = True Then
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\F1.txt")
                sw.WriteLine("TAG C199000")
                sw.WriteLine("L1 C199000")
                sw.WriteLine("L2 C199000")
                sw.WriteLine("L4 C199000")
                sw.WriteLine("L3 C199000")
                sw.WriteLine("L5 C199000")
                sw.WriteLine("BL:ORIENT N199000")
                sw.WriteLine("L6 C199000")
                sw.WriteLine("L7 C199000")
            End Using

            Dim newLine As String = Environment.NewLine
            Dim newLineBytes As Byte() = Encoding.UTF8.GetBytes(newLine)
            Dim bytesRead As Byte() = New Byte(newLineBytes.Length - 1) {}
            Dim offset As Integer = 0

            ' Every WriteLine ends with Environment.NewLine (CR LF on Windows). The first probe at
            ' offset 0 therefore finds it, and SetLength removes those bytes, so the file ends
            ' without a trailing line break.
            Using fs = File.Open(My.Application.Info.DirectoryPath & "\F1.txt", FileMode.Open, FileAccess.ReadWrite)
                While (offset < fs.Length)
                    fs.Seek(-(newLineBytes.Length + offset), SeekOrigin.End)
                    fs.Read(bytesRead, 0, newLineBytes.Length)
                    Dim tailText As String = Encoding.UTF8.GetString(bytesRead)
                    If tailText = newLine Then
                        fs.SetLength(fs.Length - ((newLineBytes.Length * offset) + newLineBytes.Length))
                        Exit While
                    End If
                    offset += 1
                End While
            End Using
        End If
        If File.Exists(My.Application.Info.DirectoryPath & "/F2.txt") = True Then
        Else
            Using sw As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\F2.txt")
                sw.WriteLine("BL:ORIENT N199000")
                sw.WriteLine("AREAS C199000")
            End Using

            Dim newLine As String = Environment.NewLine
            Dim newLineBytes As Byte() = Encoding.UTF8.GetBytes(newLine)
            Dim bytesRead As Byte() = New Byte(newLineBytes.Length - 1) {}
            Dim offset As Integer = 0

            Using fs = File.Open(My.Application.Info.DirectoryPath & "\F2.txt", FileMode.Open, FileAccess.ReadWrite)
                While (offset < fs.Length)
                    fs.Seek(-(newLineBytes.Length + offset), SeekOrigin.End)
                    fs.Read(bytesRead, 0, newLineBytes.Length)
                    Dim tailText As String = Encoding.UTF8.GetString(bytesRead)
                    If tailText = newLine Then
                        fs.SetLength(fs.Length - ((newLineBytes.Length * offset) + newLineBytes.Length))
                        Exit While
                    End If
                    offset += 1
                End While
            End Using
        End If
        ' This runs once per session: the form grows 20 pixels per grid row, so five rows add 100
        ' pixels.
        If FirstRun = 1 Then
        Else
            For w As Integer = 0 To Form2.DataGridView1.RowCount - 1
                Form2.Size = New Size(Form2.Width, Form2.Height + 20)
            Next
            FirstRun = 1
        End If
        For i As Integer = 0 To Form2.DataGridView1.RowCount - 1
            ' Column 6 becomes two-decimal text in the culture's style, so "175.00" goes to 175
            ' and back to "175.00".
            Dim result1 As String = Val(Form2.DataGridView1.Rows(i).Cells(6).Value)
            result1 = result1.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
            Form2.DataGridView1.Rows(i).Cells(6).Value = CDec(result1).ToString("N2")
            result1 = 0
            ' The area is column 3 times column 2 divided by 1,000,000. For 900 × 1500 / 1,000,000
            ' that is 1.35, stored as "1.35".
            Form2.DataGridView1.Rows(i).Cells(4).Value = (Val(Form2.DataGridView1.Rows(i).Cells(3).Value) * Val(Form2.DataGridView1.Rows(i).Cells(2).Value)) / 1000000
            result1 = Val(Form2.DataGridView1.Rows(i).Cells(4).Value)
            result1 = result1.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
            Form2.DataGridView1.Rows(i).Cells(4).Value = CDec(result1).ToString("N2")
            result1 = 0
            result1 = Val(Form2.DataGridView1.Rows(i).Cells(7).Value)
            result1 = result1.Replace(".", decimalSeparator).Replace(",", decimalSeparator)
            Form2.DataGridView1.Rows(i).Cells(7).Value = CDec(result1).ToString("N2")

            ' Column 7 holds the angle text and TextBox6 the reference, and the comparison
            ' converts both to numbers. Above the reference the angle becomes 360 − angle +
            ' reference; otherwise it is angle − reference. So 180 with 45 gives 225, and 30 with
            ' 45 gives −15.
            If (Form2.DataGridView1.Rows(i).Cells(7).Value > CDec(Form2.TextBox6.Text)) Then
                result1 = 360 - Val(Form2.DataGridView1.Rows(i).Cells(7).Value) + Val(Form2.TextBox6.Text)
            Else
                result1 = Val(Form2.DataGridView1.Rows(i).Cells(7).Value - Form2.TextBox6.Text)
            End If
            Form2.DataGridView1.Rows(i).Cells(7).Value = result1
            ' A negative difference is made positive, so −15 becomes 15, which falls in N.
            If Form2.DataGridView1.Rows(i).Cells(7).Value < 0 Then
                result1 = Val(-1 * Form2.DataGridView1.Rows(i).Cells(7).Value)
            End If
            Form2.DataGridView1.Rows(i).Cells(7).Value = result1
            ' Each 45° sector is centred on a compass point, and N covers both 0 to 22.5 and above
            ' 337.5 up to 360. The angle 225 lands in SW. A value outside 0 to 360 matches no
            ' sector, and the cell keeps the number.
            If result1 >= 0 And result1 <= 22.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "N"
            End If
            If result1 > 22.5 And result1 <= 67.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "NE"
            End If
            If result1 > 67.5 And result1 <= 112.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "E"
            End If
            If result1 > 112.5 And result1 <= 157.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "SE"
            End If
            If result1 > 157.5 And result1 <= 202.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "S"
            End If
            If result1 > 202.5 And result1 <= 247.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "SW"
            End If
            If result1 > 247.5 And result1 <= 292.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "W"
            End If
            If result1 > 292.5 And result1 <= 337.5 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "NW"
            End If
            If result1 > 337.5 And result1 <= 360 Then
                Form2.DataGridView1.Rows(i).Cells(7).Value = "N"
            End If
            ' TextBox1 is banded in steps of two into the column 8 factor. For example, 25 gives
            ' 0.4, and anything above 32 gives 0.54. Empty or non-numeric text reads as 0 and gets
            ' 0.33.
            result1 = Val(Form2.TextBox1.Text)
            If result1 <= 22 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.33
            ElseIf result1 <= 24 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.36
            ElseIf result1 <= 26 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.4
            ElseIf result1 <= 28 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.42
            ElseIf result1 <= 30 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.46
            ElseIf result1 <= 32 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.5
            ElseIf result1 > 32 Then
                Form2.DataGridView1.Rows(i).Cells(8).Value = 0.54
            End If
            ' Column 9 is the factor times (column 3 + column 6), for example 0.4 × (900 + 175) =
            ' 430. Orientation compares column 5 against this value.
            Form2.DataGridView1.Rows(i).Cells(9).Value = Val(Form2.DataGridView1.Rows(i).Cells(8).Value) * (Val(Form2.DataGridView1.Rows(i).Cells(3).Value) + Val(Form2.DataGridView1.Rows(i).Cells(6).Value))
            ' sum accumulates the column 4 areas; with the single default row it ends at 1.35.
            sum = CDbl(sum) + Convert.ToDecimal(Form2.DataGridView1.Rows(i).Cells(4).Value)
        Next
        ' TextBox4 shows the total area to two decimals.
        Form2.TextBox4.Text = CDec(sum).ToString("N2")
        ' TextBox5 becomes the total window area as a percentage of the TextBox3 value. For
        ' example, 1.35 m² against 250 gives 0.54, and against 5 gives 27. Orientation later reads
        ' this same box as glazingPercent, so its band lookup runs on this percentage.
        Form2.TextBox5.Text = sum / Convert.ToDecimal(Form2.TextBox3.Text) * 100
        Form2.TextBox5.Text = CDec(Form2.TextBox5.Text).ToString("N2")
        ' Orientation must come after the TextBox5 assignment because it reads that percentage.
        ' ChangeColor must come after Orientation because it formats and compares the limits
        ' Orientation wrote.
        Orientation()
        ChangeColor()
    End Sub

End Module
