#!/usr/bin/env bash
# Avvia Galrira come lo avvia la procedura AlaPagPlus, con il server sostitutivo di SQL Server
# (stubs/SqlServer) su 127.0.0.1 caricato con lo schema e i dati d'esempio di src/Database.
# Uso: bash stubs/avvia.sh ["IDUtente,CodErogante"]   (predefinito "1,1")
set -eu
cd "$(dirname "$0")/.."
porta=${GALRIRA_PORTA:-14330}
dati=${GALRIRA_DATI:-$HOME/.galrira/dati}
[ -f src/bin/Debug/Galrira.exe ] && [ -f stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll ] \
  || { dotnet build src -v q -nologo && dotnet build stubs/SqlServer -v q -nologo; }
mkdir -p "$dati"
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll "$porta" "$dati" src/Database src/Database/Esempio &
server=$!
trap 'kill $server' EXIT
# L'impostazione ALAPAGPLUS\Settings\Server, dove Mono tiene GetSetting/SaveSetting.
# Enlist=false: l'SqlClient di Mono, dentro una TransactionScope, fa eccezione alla chiusura
# anche quando il commit è arrivato al server; così il salvataggio delle voci non si arresta.
cartella="$HOME/.mono/registry/CurrentUser/software/vb and vba program settings/alapagplus/settings"
mkdir -p "$cartella"
printf '<values>\n<value name="Server" type="string">127.0.0.1,%s;Enlist=false</value>\n</values>\n' "$porta" > "$cartella/values.xml"
sleep 2
cd src/bin/Debug
# Nella cultura italiana degli utenti del programma: date gg/mm/aaaa, virgola decimale.
MONO_IOMAP=all LANG=it_IT.UTF-8 mono Galrira.exe "${1:-1,1}"
