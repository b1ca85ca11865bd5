#!/usr/bin/env bash
# Builds and starts a program of this repository under Mono:
#   ./start.sh update URL DATE   the updater's prompt, as the add-in starts it
#   ./start.sh update            the updater's attachment-grid test form
#   ./start.sh grid              the grid demo, with the SQL Server stand-in
#   ./start.sh service           the upload service stand-in
#   ./start.sh outlook [ADDIN [MAILBOX]]   the add-in in the Outlook stand-in
set -e
root=$(cd "$(dirname "$0")" && pwd)
export MONO_IOMAP=all
case "${1:-}" in
  update)
    shift
    dotnet build -v q -nologo "$root/001_Update/src/Update.vbproj" >/dev/null
    cd "$root/001_Update/src/bin/Debug/net48"
    # Windows Installer's stand-in on PATH.
    export PATH="$root/stubs/msiexec:$PATH"
    exec mono Update.exe "$@" ;;
  grid)
    dotnet build -v q -nologo "$root/003_CustomizedDataGrid/src/CustomizedDataGrid.csproj" >/dev/null
    if ! (exec 3<>/dev/tcp/localhost/1433) 2>/dev/null; then
      python3 "$root/stubs/sqlserver/tds_server.py" & server=$!
      trap 'kill $server' EXIT
      sleep 1
    fi
    cd "$root/003_CustomizedDataGrid/src/bin/Debug/net48"
    mono CustomizedDataGrid.exe ;;
  service)
    dotnet build -v q -nologo "$root/stubs/uploadservice/UploadService.vbproj" >/dev/null
    exec mono "$root/stubs/uploadservice/bin/Debug/net48/UploadService.exe" "$root/stubs/uploadservice/service.xml" ;;
  outlook)
    shift
    dotnet build -v q -nologo "$root/stubs/outlookhost/OutlookHost.vbproj" >/dev/null
    dotnet build -v q -nologo "$root/002_Outlook/src/Outlook.vbproj" >/dev/null
    # The add-in's folders lie at the root, as on drive C: (CommonDocuments is empty under Mono);
    # the updater it starts finds Windows Installer's stand-in on PATH.
    export PATH="$root/stubs/msiexec:$PATH"
    cd /
    exec mono "$root/stubs/outlookhost/bin/Debug/net48/OutlookHost.exe" "${1:-$root/002_Outlook/src/bin/Debug/net48}" "${2:-$HOME/Mailbox}" ;;
  *) echo "usage: $0 update [URL DATE] | grid | service | outlook [ADDIN [MAILBOX]]" >&2; exit 2 ;;
esac
