# Puts the Windows stand-ins of stubs/ in place for the start and test commands, which source it:
# installs what is missing and sets the settings.
top=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
command -v mono >/dev/null && command -v xvfb-run >/dev/null || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb; } || exit 1
[ -x "$top/.tools/pwsh" ] || dotnet tool install PowerShell --version 7.6.10 --tool-path "$top/.tools" || exit 1
export PATH="$top/stubs:$top/.tools:$PATH" PSModulePath="$top/stubs" MONO_IOMAP=all UserName="${UserName:-$(id -un)}"
# Settings: the state folder of the stand-ins, the language packs that it starts with, and the
# user's display language (HKCU\Control Panel\Desktop\PreferredUILanguages in Mono's registry).
export LANGPACK_STATE="${LANGPACK_STATE:-$HOME/.langpackcleanup}"
mkdir -p "$LANGPACK_STATE" "$HOME/.mono/registry/CurrentUser/control panel/desktop"
[ -f "$LANGPACK_STATE/installed-language-packs.txt" ] || printf '%s\n' ${LANGPACK_INSTALLED:-en-US de-DE fr-FR ja-JP es-ES} > "$LANGPACK_STATE/installed-language-packs.txt"
echo "<values><value name=\"PreferredUILanguages\" type=\"string-array\"><string>${LANGPACK_UI_LANGUAGE:-en-US}</string></value></values>" > "$HOME/.mono/registry/CurrentUser/control panel/desktop/values.xml"
