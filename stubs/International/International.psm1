# Stand-in for the Windows module International: the user's language list, kept one tag a line in the
# state folder's user-language-list.txt.
function New-WinUserLanguageList([string]$Language) {
    $List = [System.Collections.Generic.List[string]]::new()
    $List.Add($Language)
    , $List
}

function Set-WinUserLanguageList($LanguageList, [switch]$Force) {
    Set-Content -Path (Join-Path $env:LANGPACK_STATE 'user-language-list.txt') -Value $LanguageList
}
