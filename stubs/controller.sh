#!/usr/bin/env bash
# Stand-in for the pump controller, a device that is not here. socat runs it on the far end of a
# pseudo-terminal. Each CR-terminated line is answered with the line itself, then OK when its
# name (the text before "(", or the whole line) is one the controller knows, else ERROR, then a
# CR. Every line received is appended to the log, $CONTROLLER_LOG or controller.log.
log=${CONTROLLER_LOG:-controller.log}
while IFS= read -r -d $'\r' line; do
  printf '%s\n' "$line" >> "$log"
  case "${line%%(*}" in
    READY | HOME | FILL | WITHDRAW | DISPENSE | PORT | RATE | OUTLET | DELAY_MS | DELAY_SEC | \
    BEEP | WARNING | LITERAL | LOOP_START | LOOP_END | PAUSE | END)
      printf '%sOK\r' "$line" ;;
    *)
      printf '%sERROR\r' "$line" ;;
  esac
done
