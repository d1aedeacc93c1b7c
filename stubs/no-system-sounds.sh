#!/bin/sh
# Stand-in for choosing Windows' "No sounds" scheme: writes into Mono's registry the 28 sound
# events that ExtraFunctions.TurnOffSystemSounds reads, each with an empty value.
base="$HOME/.mono/registry/CurrentUser/appevents/schemes/apps/.default"
for e in .default AppGPFault CCSelect Close CriticalBatteryAlarm DeviceConnect DeviceDisconnect \
    DeviceFail LowBatteryAlarm MailBeep Maximize MenuCommand MenuPopup Minimize Open PrintComplete \
    RestoreDown RestoreUp ShowBand SystemAsterisk SystemExclamation SystemExit SystemHand \
    SystemNotification SystemQuestion SystemStart WindowsLogoff WindowsLogon; do
    key="$base/$(echo "$e" | tr A-Z a-z)/.current"
    mkdir -p "$key"
    echo '<values><value name="" type="string"/></values>' > "$key/values.xml"
done
