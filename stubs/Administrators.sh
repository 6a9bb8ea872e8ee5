#!/bin/sh
# Stand-in for Windows' administrators: Mono answers IsInRole("Administrators") from the Unix group
# of that name, so this creates the group, holding the user who runs it, when that is missing.
set -eu
user="$(id -un)"
getent group Administrators >/dev/null || groupadd Administrators
getent group Administrators | cut -d: -f4 | tr , '\n' | grep -qx "$user" || usermod -a -G Administrators "$user"
