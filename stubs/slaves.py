# Stand-in for the Modbus slave devices on the RS-485 line (outside hardware): Debian's pymodbus
# serving two slaves, RTU or ASCII, on one end of a pseudo-terminal pair. Started by stubs/start.
# Usage: /usr/bin/python3 slaves.py rtu|ascii DEVICE
import sys
from pymodbus.datastore import ModbusServerContext, ModbusSlaveContext, ModbusSparseDataBlock
from pymodbus.framer.ascii_framer import ModbusAsciiFramer
from pymodbus.framer.rtu_framer import ModbusRtuFramer
from pymodbus.server import StartSerialServer

WRITES = (5, 6, 15, 16, 22)


class Slave(ModbusSlaveContext):
    """One slave: sparse tables at zero-based offsets; writes to the read-only offsets are refused."""

    def __init__(self, ir, hr, di, co, read_only):
        super().__init__(ir=ModbusSparseDataBlock(ir), hr=ModbusSparseDataBlock(hr),
                         di=ModbusSparseDataBlock(di), co=ModbusSparseDataBlock(co), zero_mode=True)
        self.read_only = read_only

    def validate(self, fc_as_hex, address, count=1):
        table = self.decode(fc_as_hex)
        if fc_as_hex in WRITES and any((table, a) in self.read_only for a in range(address, address + count)):
            return False
        return super().validate(fc_as_hex, address, count)


# SunSpec chain from holding offset 0: "SunS", common model 1 (4 words), inverter model 103
# (2 words), end marker 0xFFFF with length 0.
SUNSPEC = [0x5375, 0x6E53, 1, 4, 0x4142, 0x4344, 7, 8, 103, 2, 2300, 500, 0xFFFF, 0]

SLAVES = {
    7: Slave(ir={0: 200, 1: 400, 100: 0xFFFF},
             hr={0: 16, 1: 32, 50: 1234},
             di={0: True, 3: False},
             co={0: True, 1: False, 20: True},
             read_only={("h", 1), ("c", 1)}),
    126: Slave(ir={9998: 31},
               hr=dict(enumerate(SUNSPEC)),
               di={5: True},
               co={2: False},
               read_only={("h", 0), ("h", 1), ("c", 2)}),
}

if __name__ == "__main__":
    framer = ModbusAsciiFramer if sys.argv[1] == "ascii" else ModbusRtuFramer
    StartSerialServer(context=ModbusServerContext(slaves=SLAVES, single=False),
                      framer=framer, port=sys.argv[2], baudrate=9600)
