' アセンブリに関する一般情報は以下の属性セットをとおして制御されます。
' アセンブリに関連付けられている情報を変更するには、
' これらの属性値を変更してください。
' (F_Version は Version の先頭3桁と CompanyName を表示します。)

' アセンブリ属性の値を確認します

<Assembly: Global.System.Reflection.AssemblyTitle("TextEncDec")>
<Assembly: Global.System.Reflection.AssemblyDescription("テキスト・ファイルの暗号化と復号化")>
<Assembly: Global.System.Reflection.AssemblyCompany("GarvaNex")>
<Assembly: Global.System.Reflection.AssemblyProduct("TextEncDec")>
<Assembly: Global.System.Reflection.AssemblyCopyright("Copyright © GarvaNex")>
<Assembly: Global.System.Reflection.AssemblyTrademark("")>

<Assembly: Global.System.Runtime.InteropServices.ComVisible(False)>

' アセンブリのバージョン情報は、以下の 4 つの値で構成されています:
'
'      Major Version
'      Minor Version
'      Build Number
'      Revision
'
<Assembly: Global.System.Reflection.AssemblyVersion("2.0.0.0")>
<Assembly: Global.System.Reflection.AssemblyFileVersion("2.0.0.0")>
