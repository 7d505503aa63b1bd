#!/usr/bin/env python3
"""Stand-in for the optical power meter, a device that can't be had here; not the meter's firmware.

It plays the meter on a pseudo-terminal and links it as a file named like the port (COM1..COM6)
in the folder the program runs in, since Mono opens SerialPort.PortName as a path. It answers the
single-character commands the programs send, from its own state:
  !  "$" (the meter is there)
  &  "&" + stored reading count (3 digits) + free spaces (3 digits), from the database file and
     the capacity
  ]  the database: model and calibration date up to a ";", then START, the readings and END up
     to a second ";" (only its first characters with --stop-after, as a meter unplugged midway)
  (  15 characters of live data made from the wavelength, value and unit; "~" out of test mode
  )  steps to the next wavelength, "["; "~" out of test mode
  *  switches dB and dBm, "]"; "~" out of test mode
  +  in dB mode zeroes the reference on the present power, "{"; in dBm mode "}"; "~" out of test
     mode
The database file holds the meter's format, one line each: model, calibration date (6 digits),
START, one reading a line (id,result,unit,wavelength,time,date,connectors,splices,length), END;
lines starting with # are notes.
"""
import argparse
import os
import select
import signal
import sys
import tty

WAVELENGTHS = [850, 1300, 1310, 1490, 1550]


def read_database(path):
    with open(path, newline="") as source:
        lines = [line.rstrip("\r\n") for line in source if line.strip() and not line.startswith("#")]
    start, end = lines.index("START"), lines.index("END")
    return lines[0], lines[1], lines[start + 1:end]


class Meter:
    def __init__(self, model, calibration_date, readings, capacity, test_mode, power, stop_after):
        self.model = model
        self.calibration_date = calibration_date
        self.readings = readings
        self.capacity = capacity
        self.test_mode = test_mode
        self.power = power
        self.stop_after = stop_after
        self.reference = 0.0
        self.wavelength = 0
        self.unit = "dB"

    def value(self):
        return self.power - self.reference if self.unit == "dB" else self.power

    def live_data(self):
        return "%4dnm%6.2f%3s" % (WAVELENGTHS[self.wavelength], self.value(), self.unit)

    def database(self):
        body = "\r\n".join(["START"] + self.readings + ["END"])
        return "%s\r\n%s\r\n;%s;" % (self.model, self.calibration_date, body)

    def answer(self, command):
        if command == "!":
            return "$"
        if command == "&":
            count = len(self.readings)
            return "&%03d%03d" % (count, self.capacity - count)
        if command == "]":
            return self.database()[:self.stop_after]
        if command not in "()*+":
            return ""
        if not self.test_mode:
            return "~"
        if command == "(":
            return self.live_data()
        if command == ")":
            self.wavelength = (self.wavelength + 1) % len(WAVELENGTHS)
            return "["
        if command == "*":
            self.unit = "dBm" if self.unit == "dB" else "dB"
            return "]"
        if self.unit != "dB":
            return "}"
        self.reference = self.power
        return "{"


def serve(meter, link):
    master, slave = os.openpty()
    # The meter's end stays open, so the program's closes between commands never hang it up;
    # raw mode keeps the line discipline from echoing or holding back characters.
    tty.setraw(slave)
    if os.path.lexists(link):
        os.remove(link)
    os.symlink(os.ttyname(slave), link)
    signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
    print("meter on %s (%s)" % (link, os.ttyname(slave)), flush=True)
    try:
        while True:
            select.select([master], [], [])
            for command in os.read(master, 64).decode("latin-1"):
                reply = meter.answer(command)
                if reply:
                    os.write(master, reply.encode("latin-1"))
    finally:
        os.remove(link)


def main():
    here = os.path.dirname(os.path.abspath(__file__))
    parser = argparse.ArgumentParser(description=__doc__.splitlines()[0])
    parser.add_argument("--port", default="COM3", help="port name, COM1..COM6")
    parser.add_argument("--dir", default=".", help="folder the program runs in")
    parser.add_argument("--database", default=os.path.join(here, "sample-database.txt"))
    parser.add_argument("--capacity", type=int, default=500, help="readings the meter can store")
    parser.add_argument("--power", type=float, default=-12.5, help="power at the input, dBm")
    parser.add_argument("--not-in-test-mode", action="store_true")
    parser.add_argument("--stop-after", type=int, help="characters of the database sent, then none")
    options = parser.parse_args()
    meter = Meter(*read_database(options.database), options.capacity,
                  not options.not_in_test_mode, options.power, options.stop_after)
    serve(meter, os.path.join(options.dir, options.port))


if __name__ == "__main__":
    main()
