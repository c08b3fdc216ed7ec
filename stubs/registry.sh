#!/bin/sh
# Stand-in for the registry contents that Windows always holds and that the program reads but never
# creates: the system items' CLSID keys with their names, HKCR seeing HKLM\SOFTWARE\Classes as Windows
# merges it, and the shell's icon size. Writes them in Mono's registry store layout and leaves what
# is there already alone.
# Usage: registry.sh MACHINE_STORE USER_STORE, the folders of MONO_REGISTRY_PATH and $HOME/.mono/registry.
machine=$1 user=$2
value() {
    [ -e "$1/values.xml" ] && return
    mkdir -p "$1" && printf '<values>\n<value name="%s"\ntype="string">%s</value>\n</values>\n' "$2" "$3" > "$1/values.xml"
}
clsid="$machine/LocalMachine/software/classes/clsid"
value "$clsid/{0df44eaa-ff21-4412-828e-260a8728e7f1}" "" "Taskbar and Start Menu"
value "$clsid/{208d2c60-3aea-1069-a2d7-08002b30309d}" "" "My Network Places"
value "$clsid/{21ec2020-3aea-1069-a2dd-08002b30309d}" "" "Control Panel"
value "$clsid/{2227a280-3aea-1069-a2de-08002b30309d}" "" "Printers and Faxes"
value "$clsid/{2559a1f0-21d7-11d4-bdaf-00c04f60b9f0}" "" "Search"
value "$clsid/{2559a1f1-21d7-11d4-bdaf-00c04f60b9f0}" "" "Help and Support"
value "$clsid/{2559a1f2-21d7-11d4-bdaf-00c04f60b9f0}" "" "Windows Security"
value "$clsid/{2559a1f3-21d7-11d4-bdaf-00c04f60b9f0}" "" "Run..."
value "$clsid/{645ff040-5081-101b-9f08-00aa002f954e}" "" "Recycle Bin"
value "$clsid/{6dfd7c5c-2451-11d3-a299-00c04f8ef6af}" "" "Folder Options"
[ -e "$machine/ClassesRoot" ] || ln -s LocalMachine/software/classes "$machine/ClassesRoot"
value "$user/CurrentUser/control panel/desktop/windowmetrics" "Shell Icon Size" 32
