#!/bin/sh
# Stand-in for Windows' administrators: Mono answers IsInRole("Administrators") from the Unix group
# of that name, so this creates the group, when missing, and adds the user who runs it.
set -eu
getent group Administrators >/dev/null || groupadd Administrators
usermod -a -G Administrators "$(id -un)"
