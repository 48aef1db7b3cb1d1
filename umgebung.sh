# Sourced by start.sh and tests/run.sh: the Western single-byte locale the program expects
# (Encoding.Default = Windows-1252 under Mono), made with localedef where it is missing.
if ! LC_ALL=de_DE.ISO-8859-1 locale charmap 2>/dev/null | grep -q ISO-8859-1; then
  if ! localedef -i de_DE -f ISO-8859-1 de_DE.ISO-8859-1 2>/dev/null; then
    export LOCPATH="$PWD/obj/locale"; mkdir -p "$LOCPATH"
    localedef -i de_DE -f ISO-8859-1 "$LOCPATH/de_DE.ISO-8859-1"
  fi
fi
export LANG=de_DE.ISO-8859-1 LC_ALL=de_DE.ISO-8859-1 MONO_IOMAP=all DOTNET_CLI_UI_LANGUAGE=en
