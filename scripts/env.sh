# Sourced by start.sh and test.sh: what the program needs around it when it runs under mono here.
run=${REQUIS_RUN:-$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)/.run}
export MONO_IOMAP=all                 # the code writes Windows paths (\Requisiciones\..., C:\requisitions)
export LANG=es_MX.UTF-8 LC_ALL=es_MX.UTF-8  # the program was written for a Mexican Spanish Windows (day-first dates, $)
mkdir -p "$HOME/Desktop" "$HOME/Documents" "$run/cwd/C:/requisitions" /Requisiciones /Systemas
if [ -z "${DISPLAY:-}" ]; then        # no display: a virtual one
  export DISPLAY=:${REQUIS_XDISPLAY:-97}
  pgrep -f "Xvfb $DISPLAY " >/dev/null || { Xvfb "$DISPLAY" -screen 0 1366x768x24 >/dev/null 2>&1 & sleep 1; }
fi
