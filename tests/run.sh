#!/usr/bin/env bash
# Compila il programma e i test, poi esegue tutti i test sotto Mono e Xvfb (argomenti: filtri di xunit).
# I test hanno una HOME loro, dove scrivono l'impostazione del server.
set -eu
cd "$(dirname "$0")/.."
dotnet build stubs/SqlServer -v q -nologo
dotnet build tests -v q -nologo
export XUNIT_CONSOLE=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
# La cultura italiana, come per gli utenti del programma (date gg/mm/aaaa).
export MONO_IOMAP=all LANG=it_IT.UTF-8 XUNIT_ARGS="$*" HOME=$(mktemp -d)
xvfb-run -a -s "-screen 0 1600x1000x24" mono tests/bin/Debug/Galrira.Tests.exe "1,1"
