*SOLID,Solid fill
45,0,0,0,3.175
*ANSI31,ANSI iron, brick, stone masonry
45,0,0,0,3.175
*ANSI37,ANSI lead, zinc, magnesium
45,0,0,0,3.175
135,0,0,0,3.175
*DASH,Dashed lines
0,0,0,0,3.175,1.5875,-1.5875
